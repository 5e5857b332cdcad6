' Two form routines: one fills the EKTTL grid with blank rows, the other saves the active TLEKT
' row and rolls grid totals into a position and the project. L_TLINI_EKTTL binds an in-memory
' table of 99 empty rows to EKTTL, with StartMerker held True while it does so. L_TLEKT_UP writes
' the active TLEKT row into the KABTL record for PR_FIRMA, PROJEKT_NR, LEPO and tlekt_akt,
' creating that record if it is missing. If the EP_ and STD sums over all TLEKT rows differ from
' OZ_EIN_B/OZ_EIN_H, it stores them on the KABPOS row and moves the position's share of
' PR_GES_B/PR_GES_H from the old totals to the new ones. Errors go to GL.Fehlermeldung or to the
' ASK dialog filled through ASKText.
Imports GL

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_TLINI_EKTTL(ByRef _tnr As Integer)
        Dim dtKABTL As New DataTable
        Dim drKABTL As DataRow
        '
        StartMerker = True
        '
        EKTTL.DisplayLayout.ValueLists.Clear()
        '
        dtKABTL.Columns.Add("ENR", GetType(String))
        ' All text columns come before the four Decimal columns STD, EP_, FAK and LEI. Because ENR
        ' is a String column, the integer row counter is stored as text.
        dtKABTL.Columns.Add("SDA", GetType(String))
        dtKABTL.Columns.Add("SNR", GetType(String))
        dtKABTL.Columns.Add("KAT", GetType(String))
        dtKABTL.Columns.Add("BEZ", GetType(String))
        dtKABTL.Columns.Add("ME_", GetType(String))
        dtKABTL.Columns.Add("KA_", GetType(String))
        dtKABTL.Columns.Add("EIN", GetType(String))
        dtKABTL.Columns.Add("KOF", GetType(String))
        dtKABTL.Columns.Add("RAF", GetType(String))
        dtKABTL.Columns.Add("RAL", GetType(String))
        dtKABTL.Columns.Add("BFA", GetType(String))
        dtKABTL.Columns.Add("ART", GetType(String))
        dtKABTL.Columns.Add("STD", GetType(Decimal))
        dtKABTL.Columns.Add("EP_", GetType(Decimal))
        dtKABTL.Columns.Add("FAK", GetType(Decimal))
        dtKABTL.Columns.Add("LEI", GetType(Decimal))
        '
        Try
            Dim _zsr As Integer
            _zsr = 1
            ' The counter starts at 1 and the loop stops once it passes 99, so exactly 99 rows are
            ' added, with ENR running from "1" to "99".
            Do
                drKABTL = dtKABTL.NewRow
                '
                drKABTL("ENR") = _zsr
                drKABTL("SDA") = ""
                drKABTL("ART") = ""
                drKABTL("SNR") = ""
                drKABTL("KAT") = ""
                drKABTL("BEZ") = ""
                drKABTL("ME_") = ""
                drKABTL("KA_") = ""
                drKABTL("EIN") = ""
                drKABTL("KOF") = ""
                drKABTL("RAF") = ""
                drKABTL("RAL") = ""
                drKABTL("BFA") = ""
                '
                drKABTL("ART") = ""
                ' STD and EP_ start at 0, while FAK and LEI start at 1.
                drKABTL("STD") = 0
                drKABTL("EP_") = 0
                drKABTL("FAK") = 1
                drKABTL("LEI") = 1
                '
                dtKABTL.Rows.Add(drKABTL)
                '
                _zsr = _zsr + 1
            Loop Until _zsr > 99
            '
            EKTTL.DataSource = dtKABTL
        Catch ex As Exception
            Dim ST As New StackTrace()
            ' On any failure the error goes to GL.Fehlermeldung and the routine leaves before
            ' EKTTL.DataSource is set.
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            '
        End Try
        '
        StartMerker = False
        '
    End Sub
    ''' <summary>
    ''' Saves the active TLEKT row to KABTL, then updates the KABPOS position and the project totals
    ''' only when the grid sums have changed. Labels are refreshed only when control reaches the
    ''' end.
    ''' </summary>
    Private Sub L_TLEKT_UP()
        Dim dCMD As New Odbc.OdbcCommand
        Dim drKABTL As DataRow
        '
        Dim _OZ_EKT As Decimal = 0
        Dim _OZ_STD As Decimal = 0
        '
        Try
            dCMD.Parameters.Clear()
            dCMD.Connection = cnnPGMKAIBS
            ' ODBC binds "?" placeholders by position, not by name, so the four Parameters.Add
            ' calls must stay in the same order as FIRMA, PROJEKT, OZ and NR in the query.
            dCMD.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
            dCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            dCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            dCMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO
            dCMD.Parameters.Add("NR", Odbc.OdbcType.Int).Value = tlekt_akt
            dCMD.CommandType = CommandType.Text
            daKABTL.SelectCommand = dCMD
            ' A new DataTable is assigned, so Fill builds its columns from the KABTL query result.
            dtKABTL.Clear()
            dtKABTL = New DataTable
            '
            daKABTL.Fill(dtKABTL)
            '
            If dtKABTL.Rows.Count = 0 Then
                '
                Try
                    ' When no record matches, a row holding only the four key values is inserted
                    ' and written at once. This guarantees that Rows(0) exists for the field copy
                    ' below.
                    drKABTL = dtKABTL.NewRow
                    drKABTL("FIRMA") = PR_FIRMA
                    drKABTL("PROJEKT") = PROJEKT_NR
                    drKABTL("OZ") = LEPO
                    drKABTL("NR") = tlekt_akt
                    dtKABTL.Rows.Add(drKABTL)
                    daKABTL.Update(dtKABTL)
                Catch ex As Exception
                    Dim ST As New StackTrace()
                    Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
                    Exit Sub
                Finally
                    '
                End Try
                '
            End If
            '
        Catch ex As Exception
            Dim ST As New StackTrace()
            Dim FM As New GL.Fehlermeldung(ST, ex, False, "")
            Exit Sub
        Finally
            '
        End Try
        '
        dtKABTL.Rows(0)("STAMM") = iBSStr(TLEKT.ActiveRow.Cells("SNR").Value).Trim
        dtKABTL.Rows(0)("BEZ") = iBSStr(TLEKT.ActiveRow.Cells("BEZ").Value).Trim
        dtKABTL.Rows(0)("ME") = iBSStr(TLEKT.ActiveRow.Cells("ME_").Value).Trim
        dtKABTL.Rows(0)("RAF") = iBSStr(TLEKT.ActiveRow.Cells("RAF").Value).Trim
        dtKABTL.Rows(0)("RAL") = iBSStr(TLEKT.ActiveRow.Cells("RAL").Value).Trim
        dtKABTL.Rows(0)("FAK") = iBSDec(TLEKT.ActiveRow.Cells("FAK").Value)
        dtKABTL.Rows(0)("LEI") = iBSDec(TLEKT.ActiveRow.Cells("LEI").Value)
        dtKABTL.Rows(0)("STD") = iBSDec(TLEKT.ActiveRow.Cells("STD").Value)
        '
        dtKABTL.Rows(0)("KOS") = iBSDec(TLEKT.ActiveRow.Cells("EP_").Value)
        '
        Try
            '
            daKABTL.Update(dtKABTL)
        Catch ex As Exception
            ASKText = ""
            ' The dialog text is built from keyed items: T0 carries the message, B0 is the only
            ' button label, and the other T and B slots are blanked. There is no Exit Sub here, so
            ' after a failed KABTL save the totals are still recalculated.
            PutItemID(ASKText, "T0", "Fehler beim Speichern der aktuellen Teilleistung!")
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
        Finally
            '
            dCMD.Dispose()
        End Try
        '
        _OZ_EKT = 0
        _OZ_STD = 0
        '
        Try
            ' Every grid row is summed, not just the active one. For example, EP_ values 10.50 and
            ' 4.25 give _OZ_EKT = 14.75. An exception is swallowed and leaves the sums as far as
            ' they got.
            For Each ROW As Infragistics.Win.UltraWinGrid.UltraGridRow In TLEKT.Rows
                _OZ_EKT = _OZ_EKT + iBSDec(ROW.Cells("EP_").Value)
                _OZ_STD = _OZ_STD + iBSDec(ROW.Cells("STD").Value)
            Next
        Catch ex As Exception
        End Try
        '
        'wenn die OZ-Werte keine Veränderung erfahren haben, können diese auch nicht auf die Position geschrieben werden. Daher Abbruch dieser L_TLEKT_UP-Routine
        If OZ_EIN_B = _OZ_EKT And OZ_EIN_H = _OZ_STD Then
            Exit Sub
        Else
            ' The new sums are cached here, before KABPOS is read or saved, so the next call
            ' compares against them even if a later step fails.
            OZ_EIN_B = _OZ_EKT
            OZ_EIN_H = _OZ_STD
        End If
        '
        Dim dCMDP As New Odbc.OdbcCommand
        Try
            dCMDP.Parameters.Clear()
            dCMDP.Connection = cnnPGMKAIBS
            dCMDP.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            dCMDP.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            dCMDP.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            dCMDP.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO
            dCMDP.CommandType = CommandType.Text
            daKABPOS.SelectCommand = dCMDP
            dtKABPOS = New DataTable
            '
            daKABPOS.Fill(dtKABPOS)
            ' An empty result is turned into an exception so that it ends in the same dialog and
            ' exit as a failed query.
            If dtKABPOS.Rows.Count = 0 Then
                Throw New InvalidOperationException("KABPOS")
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Lesen der aktuellen Position")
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
            dCMDP.Dispose()
            Exit Sub
        End Try
        '
        OZ_GES_B = 0
        OZ_GES_H = 0
        Try
            If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then

            Else
                If iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) = 0 Then
                    OZ_GES_B = Math.Round(iBSDec(dtKABPOS.Rows(0)("EP_KAL")) * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                Else
                    OZ_GES_B = Math.Round(iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                End If
                OZ_GES_H = Math.Round(iBSDec(dtKABPOS.Rows(0)("STD_VOR")) * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                PR_GES_H = PR_GES_H - OZ_GES_H
                PR_GES_B = PR_GES_B - OZ_GES_B
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(0)("POSART")).Trim & "' nicht definiert!")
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
        End Try
        '
        dtKABPOS.Rows(0)("EP_KAL") = OZ_EIN_B
        dtKABPOS.Rows(0)("STD_VOR") = OZ_EIN_H
        '
        Try
            '
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Speichern der aktuellen Position")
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
            ' When the save fails, the amounts subtracted earlier are added back, so PR_GES_H and
            ' PR_GES_B return to their values from before the call.
            PR_GES_H = PR_GES_H + OZ_GES_H
            PR_GES_B = PR_GES_B + OZ_GES_B
            Exit Sub
        Finally
            '
            dCMDP.Dispose()
        End Try

        ' Adds the position back using the new unit values. Because a nonzero EP_ZIEL still takes
        ' priority over EP_KAL, the money total then stays unchanged and only the hours move. For
        ' example, with EP_ZIEL 0, OZ_EIN_B 14.75 and LV_MENGE 2, OZ_GES_B becomes 29.50.
        Try
            OZ_GES_B = 0
            OZ_GES_H = 0
            If iBSBool(PART.ActiveRow.Cells("NEP").Value) = True Then

            Else
                If iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) = 0 Then
                    OZ_GES_B = Math.Round(OZ_EIN_B * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                Else
                    OZ_GES_B = Math.Round(iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                End If
                OZ_GES_H = Math.Round(OZ_EIN_H * iBSDec(dtKABPOS.Rows(0)("LV_MENGE")), 2, MidpointRounding.AwayFromZero)
                PR_GES_H = PR_GES_H + OZ_GES_H
                PR_GES_B = PR_GES_B + OZ_GES_B
            End If
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(0)("POSART")).Trim & "' nicht definiert!")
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
        End Try
        '
        EIN_H.Value = OZ_EIN_H.ToString("###,###,###,##0.00") & " h"
        EIN_B.Value = OZ_EIN_B.ToString("###,###,###,##0.00") & " €"
        GES_H.Value = OZ_GES_H.ToString("###,###,###,##0.00") & " h"
        GES_B.Value = OZ_GES_B.ToString("###,###,###,##0.00") & " €"
        '
        GESAMT_H.Value = PR_GES_H.ToString("###,###,###,##0.00") & " h"
        GESAMT_B.Value = PR_GES_B.ToString("###,###,###,##0.00") & " €"
        '
    End Sub
End Class
