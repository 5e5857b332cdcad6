' Saves a recalculated position of the current project and refreshes the form around it, keeps
' category rows of the EKEIN grid in step with a new value, and drives drag-and-drop in TLEKT.
' L_SPEICHERN_OZ loads the KABPOS row for PR_FIRMA, PROJEKT_NR and OZAktuell and writes g_oz_ep_
' and g_oz_std into it. It computes GP_KAL, saves through daKABPOS, updates the active OZANZ row,
' then re-queries the project totals and calls L_AUFMIT_TL. All methods work on form-level fields
' and controls, so the values they read must already be set by the caller.
Imports System.Data
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Math
Imports CYLARIA.ENTW.iBS
Imports System.ComponentModel
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "DB Routinen"

    ''' <summary>
    ''' The row is edited in memory and only reaches the database at daKABPOS.Update, after the
    ''' displays are refreshed; any exit before that leaves the database unchanged.
    ''' </summary>
    Private Sub L_SPEICHERN_OZ()
        Dim cmdDB As New OdbcCommand
        Dim STD_ALT As Object
        Dim EP_KAL_ALT As Object

        With cmdDB
            .Parameters.Clear()
            Try
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = OZAktuell
                .CommandType = CommandType.Text
                ' The adapter's SelectCommand is replaced by this query, and the same dtKABPOS
                ' filled here is what daKABPOS.Update writes back later.
                daKABPOS.SelectCommand = cmdDB
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                ' With no matching row, a dialog with only an OK button is shown through ASK and
                ' the method stops before saving. Every text slot T0–T5 and button slot B0–B5 is
                ' set, and unused ones are set to empty.
                If dtKABPOS.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es ist momentan keine Position eingestellt!")
                    PutItemID(ASKText, "T1", "Wählen Sie jetzt bitte eine vorhandene Position.")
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
                End If

                STD_ALT = dtKABPOS.Rows(0)("STD_VOR")
                EP_KAL_ALT = dtKABPOS.Rows(0)("EP_KAL")

                ' The new unit price and hours replace the loaded values in row 0, so EP_KAL and
                ' STD_VOR are what gets saved.
                dtKABPOS.Rows(0)("EP_KAL") = g_oz_ep_
                dtKABPOS.Rows(0)("STD_VOR") = g_oz_std
                ' Both branches format the price the same way; only the hours text differs, a
                ' fixed zero text when g_oz_std is 0 and four decimals otherwise.
                If g_oz_std = 0 Then
                    EP_KALK.Value = iBSDec(g_oz_ep_).ToString("###,###,##0.00") & " €"
                    EH_KALK.Value = "0,00" & " h"
                Else
                    EP_KALK.Value = iBSDec(g_oz_ep_).ToString("###,###,##0.00") & " €"
                    EH_KALK.Value = iBSDec(g_oz_std).ToString("###,###,##0.0000") & " h "
                End If
                ' A negative unit price marks both price fields red with black text; zero or
                ' positive gives blue on light gray.
                If iBSDec(g_oz_ep_) < 0 Then
                    EP_KALK.Appearance.BackColor = Color.Red : GP_KALK.Appearance.BackColor = Color.Red : EP_KALK.Appearance.ForeColor = Color.Black : GP_KALK.Appearance.ForeColor = Color.Black
                Else
                    EP_KALK.Appearance.ForeColor = Color.Blue : EP_KALK.Appearance.BackColor = Color.LightGray : GP_KALK.Appearance.ForeColor = Color.Blue : GP_KALK.Appearance.BackColor = Color.LightGray
                End If
                ' Exceptions in the total calculation below are swallowed here without a message,
                ' so the save still goes ahead with whatever GP_KAL holds.
                Try
                    ' When H_NEP shows "NEP", GP_KAL is stored as 0 whatever the quantity.
                    If H_NEP.Value = "NEP" Then
                        dtKABPOS.Rows(0)("GP_KAL") = 0
                        GP_KALK.Value = "0,00" & " €"
                        GH_KALK.Value = "0,00"
                    Else
                        Dim LV_MENGE As Decimal
                        Dim EP_ZIEL As Decimal
                        LV_MENGE = 0
                        ' If LV_MENGE cannot be converted, the no-position message is shown and
                        ' the method stops before saving.
                        Try
                            LV_MENGE = iBSDec(dtKABPOS.Rows(0)("LV_MENGE"))
                        Catch ex As Exception
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Es ist momentan keine Position eingestellt!")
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
                        EP_ZIEL = iBSDec(dtKABPOS.Rows(0)("EP_ZIEL"))
                        ' A target price takes precedence over the calculated one. Example:
                        ' quantity 10, g_oz_ep_ 12.345 and EP_ZIEL 0 gives GP_KAL 123.45; with
                        ' EP_ZIEL 15 it gives 150.00. Rounding to two places sends midpoints away
                        ' from zero, so 2.345 becomes 2.35.
                        If EP_ZIEL = 0 Then
                            dtKABPOS.Rows(0)("GP_KAL") = Math.Round(g_oz_ep_ * LV_MENGE, 2, System.MidpointRounding.AwayFromZero)
                        Else
                            dtKABPOS.Rows(0)("GP_KAL") = Math.Round(EP_ZIEL * LV_MENGE, 2, System.MidpointRounding.AwayFromZero)
                        End If

                        ' Percent units ("%", or "pro"/"proz" in any case, after trimming) divide
                        ' the stored total by 100, so 150.00 becomes 1.50.
                        If iBSStr(dtKABPOS.Rows(0)("DIM")).Trim = "%" Or iBSStr(dtKABPOS.Rows(0)("DIM")).Trim.ToLower() = "pro" Or iBSStr(dtKABPOS.Rows(0)("DIM")).Trim.ToLower = "proz" Then
                            dtKABPOS.Rows(0)("GP_KAL") = Math.Round(iBSDec(dtKABPOS.Rows(0)("GP_KAL")) / 100, 2, System.MidpointRounding.AwayFromZero)
                        End If
                        ' The displayed total always uses the calculated price, while the hours
                        ' total multiplies g_oz_std by LV_MENGE taken from dtKABPO1.
                        If iBSDec(g_oz_std) = 0 Then
                            GP_KALK.Value = iBSDec(Math.Round(g_oz_ep_ * LV_MENGE, 2, System.MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                            GH_KALK.Value = "0,00" & " h"
                        Else
                            GP_KALK.Value = iBSDec(Math.Round(g_oz_ep_ * LV_MENGE, 2, System.MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                            GH_KALK.Value = iBSDec(Math.Round(iBSDec(g_oz_std) * iBSDec(dtKABPO1.Rows(0)("LV_MENGE")), 2, System.MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " h"
                        End If
                        ' A non-zero EP_ZIEL in dtKABPO1 makes its total override GP_KALK and
                        ' fills both GP_ZIEL fields with the same text.
                        If iBSDec(dtKABPO1.Rows(0)("EP_ZIEL")) <> 0 Then
                            GP_ZIEL.Value = iBSDec(Math.Round(iBSDec(dtKABPO1.Rows(0)("EP_ZIEL")) * iBSDec(dtKABPO1.Rows(0)("LV_MENGE")), 2, System.MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                            GP_ZIEL2.Value = GP_ZIEL.Value
                            GP_KALK.Value = GP_ZIEL.Value
                        End If
                        ' This runs after the target override, so a percent position always
                        ' displays calculated price times quantity divided by 100, even when a
                        ' target price exists.
                        If iBSStr(dtKABPOS.Rows(0)("DIM")).Trim = "%" Or iBSStr(dtKABPOS.Rows(0)("DIM")).Trim.ToLower() = "pro" Or iBSStr(dtKABPOS.Rows(0)("DIM")).Trim.ToLower = "proz" Then
                            GP_KALK.Value = iBSDec(Math.Round((g_oz_ep_ * LV_MENGE) / 100, 2, System.MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                        End If
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
                ' Errors from the load or display steps are logged through Fehlermeldung and abort
                ' the save; the Finally block disposes the command on every path.
                Dim FEHLER As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                If cmdDB IsNot Nothing Then cmdDB.Dispose()
            End Try
        End With
        'EP nach Faktor Funktion
        If tsm_EP_FAK.Checked = True Then dtKABPOS.Rows(0)("EP_FAK") = dtKABPOS.Rows(0)("EP_KAL")
        Try
            ' A failed update is logged and ends the method, so the grid, counters and project
            ' totals are not refreshed.
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            Dim FEHLER As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
        End Try
        ' A position that goes from no price (ep_kalk_alt 0) to a non-zero one moves one count
        ' from ANZ_PO to ANZ_PM, and ANZ_PO is clamped at 0.
        If ep_kalk_alt = 0 And g_oz_ep_ <> 0 Then
            ANZ_PO.Value -= 1 : ANZ_PM.Value += 1
            If ANZ_PO.Value < 0 Then ANZ_PO.Value = 0
        End If
        ' With P_TREE set, the active OZANZ row's TX text is rebuilt; otherwise only its EP__ and
        ' GP__ cells are rewritten.
        If P_TREE = True Then
            ' G_DROZ is passed to KAS113_LSHIFT together with OZAktuell and becomes the first part
            ' of the row text built below.
            KAS113.KAS113_LSHIFT(OZAktuell, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            Try
                Dim G_TX As String = ""
                Dim G_LVM As String = ""
                Dim G_EPZ As String = ""

                ' The quantity bracket holds three decimals plus the trimmed DIM unit, and it is
                ' omitted when the quantity is 0.
                If (iBSDec(dtKABPOS.Rows(0)("LV_MENGE"))) = 0 Then
                    G_LVM = ""
                Else
                    G_LVM = "[" & iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(0)("DIM")).Trim & "]"
                End If
                ' The price bracket prefers EP_ZIEL, falls back to EP_KAL, and is left out when
                ' both are 0.
                If (iBSDec(dtKABPOS.Rows(0)("EP_ZIEL"))) <> 0 Then
                    G_EPZ = "[" & iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")).ToString("###,###,##0.00") & " €" & "]"
                Else
                    If iBSDec(dtKABPOS.Rows(0)("EP_KAL")) <> 0 Then
                        G_EPZ = "[" & iBSDec(dtKABPOS.Rows(0)("EP_KAL")).ToString("###,###,##0.00") & " €" & "]"
                    Else
                        G_EPZ = ""
                    End If
                End If

                ' The non-empty parts are joined with " · " in the order G_DROZ, quantity, price,
                ' text, and line breaks in TEXT become spaces so the row stays on one line.
                If G_EPZ <> "" And G_LVM <> "" Then
                    G_TX = G_DROZ & " · " & G_LVM & " · " & G_EPZ & " · " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbNewLine, " ")
                Else
                    If G_EPZ <> "" Then
                        G_TX = G_DROZ & " · " & G_EPZ & " · " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbNewLine, " ")
                    Else
                        If G_LVM <> "" Then
                            G_TX = G_DROZ & " · " & G_LVM & " · " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbNewLine, " ")
                        Else
                            G_TX = G_DROZ & " · " & iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim.Replace(vbNewLine, " ")
                        End If
                    End If
                End If

                ' Failures here, for example when there is no active row, are ignored because the
                ' row has already been saved.
                OZANZ.ActiveRow.Cells("TX").Value = G_TX

            Catch ex As Exception
            End Try
        Else
            Try
                OZANZ.ActiveRow.Cells("EP__").Value = iBSDec(dtKABPOS.Rows(0)("EP_KAL")).ToString("###,###,##0.00")
                OZANZ.ActiveRow.Cells("GP__").Value = iBSDec(dtKABPOS.Rows(0)("GP_KAL")).ToString("###,###,##0.00")
            Catch ex As Exception
            End Try
        End If
        Dim cmd7 As New OdbcCommand
        With cmd7
            Try
                .Connection = cnnPGMKAIBS
                ' The sum covers every position of the project, not only the current OZ.
                .CommandText = "SELECT SUM (GP_KAL) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .CommandType = CommandType.Text

                GESAMT_B.Value = iBSDec(.ExecuteScalar()).ToString("###,###,###,##0.00") & " €"

                'Summe der Stunden nur über kalkulierte Positionen (GP_KAL <> 0)
                .CommandText = "SELECT SUM (STD_VOR*LV_MENGE) FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND GP_KAL <> 0"
                ' The command is reused with new SQL, so its parameters are cleared and added
                ' again in the same order as the placeholders.
                .Parameters.Clear()
                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                Dim testi As Double = iBSDbl(.ExecuteScalar())

                ' Because NEP positions store GP_KAL as 0, their hours drop out of this total.
                GESAMT_H.Value = iBSDec(.ExecuteScalar()).ToString("###,###,###,##0.00") & " h"

            Catch ex As Exception
                Dim FEHLER As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                If cmd7 IsNot Nothing Then cmd7.Dispose()
            End Try
        End With

        ' This is reached only when both sums succeeded; any earlier error exit skips it.
        Call L_AUFMIT_TL()

    End Sub

    ''' <summary>
    ''' Writes _aus and _fak into every EKEIN row whose KAT equals _kat. For _art "RAF" the RAF and
    ''' FAK columns are set; for any other value, RAL and LEI.
    ''' </summary>
    Private Sub L_UP_ZEI(ByVal _neu As String, ByVal _kat As String, ByVal _art As String, ByVal _ein As String, ByVal _fak As Decimal, _
                         ByVal _eix As String, ByVal _aus As String)

        If _kat = "" Then Exit Sub

        If _neu = "" Then Exit Sub

        If _neu <> "" Then
            ' A decimal comma at the start or after an operator or bracket gets a leading zero, so
            ' ",5*,25" becomes "0,5*0,25".
            If _neu.Substring(0, 1) = "," Then _neu = "0" & _neu
            Dim sb As New System.Text.StringBuilder
            sb.Append(_neu)
            sb.Replace("+,", "+0,")
            sb.Replace("-,", "-0,")
            sb.Replace("*,", "*0,")
            sb.Replace("/,", "/0,")
            sb.Replace(":,", ":0,")
            sb.Replace("(,", "(0,")
            sb.Replace("),", ")0,")
            _neu = sb.ToString
        End If

        ' Each kind is applied only while its sync menu option (tsm_SYN_RAF or tsm_SYN_RAL) is
        ' checked.
        If _art = "RAF" And tsm_SYN_RAF.Checked = False Then Exit Sub
        If _art = "RAL" And tsm_SYN_RAL.Checked = False Then Exit Sub

        Dim _faktor As Decimal = _fak

        Try
            ' All matching rows are updated, not just the first one.
            For Each row In EKEIN.Rows
                If row.Cells("KAT").Value = _kat Then
                    If _art = "RAF" Then
                        row.Cells("RAF").Value = _aus
                        row.Cells("FAK").Value = _fak
                    Else
                        row.Cells("RAL").Value = _aus
                        row.Cells("LEI").Value = _fak
                    End If
                End If
            Next
        Catch EX As Exception
            ' Errors are logged but not rethrown, so rows updated before the failure keep their
            ' new values.
            Dim ERR As Fehlermeldung = New Fehlermeldung(New StackTrace, EX, False)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The empty handler leaves the default drag cursor feedback in place.
    ''' </summary>
    Private Sub TLEKT_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles TLEKT.GiveFeedback
    End Sub

    ''' <summary>
    ''' The rows are collapsed before dragging the selected rows as a move. DoDragDrop blocks until
    ''' the drop ends, so L_AUFMIT_TL sees the result of the drop.
    ''' </summary>
    Private Sub TLEKT_SelectionDrag(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TLEKT.SelectionDrag
        TLEKT.Rows.CollapseAll(True)
        TLEKT.DoDragDrop(TLEKT.Selected.Rows, DragDropEffects.Move)
        L_AUFMIT_TL()
    End Sub

    ''' <summary>
    ''' The drag always offers Move and auto-scrolls when the pointer is within 20 pixels of an
    ''' edge. With a grid 400 high, a point at Y 390 is past 380 and scrolls one line down.
    ''' </summary>
    Private Sub TLEKT_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TLEKT.DragOver
        e.Effect = DragDropEffects.Move
        Dim grid As UltraGrid = TryCast(sender, UltraGrid)
        Dim pt As Point = grid.PointToClient(New Point(e.X, e.Y))
        If pt.Y < 20 Then
            TLEKT.ActiveRowScrollRegion.Scroll(RowScrollAction.LineUp)
        ElseIf pt.Y > grid.Height - 20 Then
            TLEKT.ActiveRowScrollRegion.Scroll(RowScrollAction.LineDown)
        End If
    End Sub

End Class
