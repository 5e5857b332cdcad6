' Copies a unit price into the invoicing price for every position marked in the OZANZ grid. It
' counts the marks, asks for confirmation, then for each marked row reloads its KABPOS record by
' company, project and the row's OZ__ value. It sets EP_FAK from EP_ZIEL, or from EP_KAL when
' EP_ZIEL is zero, and writes it back through daKABPOS. Dialog text and result travel through
' BAR_Global.ASKText and BAR_Global.DollarStatus, so each dialog rebuilds ASKText from empty and
' resets DollarStatus to 0 before ASK is called.
Imports System.Data.Odbc
Imports GL
Partial Class KABGL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_EP_UEB()

        BAR_Global.ASKText = ""

        ' The first pass only counts marked rows; the count picks the dialog and appears in the
        ' question, e.g. three marked rows give "der 3 markierten Positionen".
        Dim I As Integer = 0
        For Each CRow1 As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows
            If CRow1.Cells("MARK").Value = True Then
                I = I + 1
            Else

            End If
        Next

        ' With no marked rows only a notice with OK is shown, focus goes back to the grid and
        ' nothing is written.
        If I = 0 Then
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Sie haben keine Positionen für den Übertrag der EP's markiert!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0

            Call BAR_Subs.ASK()
            OZANZ.Focus()

        Else

            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Soll der EP (Kalkuliert | Ziel) in den EP Faktura der " & I & " markierten Positionen übernommen werden?")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()
            ' A status of 2 leaves the method with no database change; every other value goes on
            ' to the transfer.
            If BAR_Global.DollarStatus = 2 Then Exit Sub

            iBS_SetStatusText("Übertrag der EP's der Positionen aktiv...")
            Refresh()

            ' One command object serves all rows: its parameters are cleared for each row so the
            ' three placeholders are bound anew, and it is disposed after the loop.
            Dim ICHB As String = ""
            Dim cmdKABPOS As New OdbcCommand

            I = 0


            For Each ARow1 As Infragistics.Win.UltraWinGrid.UltraGridRow In OZANZ.Rows

                If ARow1.Cells("MARK").Value = True Then

                    I = I + 1
                    ' Activating the row and refreshing the form show which position is being
                    ' worked on.
                    ARow1.Activated = True

                    ARow1.Selected = False
                    Refresh()

                    ICHB = iBSStr(ARow1.Cells("OZ__").Value)

                    '**************************************
                    '* EP auffrischen, dass auch alle       *
                    '* anderen Programme schön mitarbeiten    *
                    '**************************************
                    cmdKABPOS.Parameters.Clear()
                    Try
                        cmdKABPOS.Connection = cnnPGMKAIBS
                        cmdKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        cmdKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        cmdKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        cmdKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = ICHB
                        cmdKABPOS.CommandType = CommandType.Text
                        daKABPOS.SelectCommand = cmdKABPOS
                        ' A fresh table for each row means Update sees only this position's
                        ' record; a failing query leaves the table empty.
                        dtKABPOS = New DataTable
                        daKABPOS.Fill(dtKABPOS)
                    Catch ex As Exception
                        dtKABPOS = New DataTable
                    End Try


                    ' If no record matches, nothing is changed, so the following Update has no
                    ' edits to write.
                    If dtKABPOS.Rows.Count = 0 Then

                    ElseIf iBSDec(dtKABPOS.Rows(0)("EP_ZIEL")) <> 0 Then
                        ' A non-zero EP_ZIEL wins, e.g. EP_ZIEL 12.50 and EP_KAL 10.00 give EP_FAK
                        ' 12.50; with EP_ZIEL 0 the else branch gives 10.00.
                        dtKABPOS.Rows(0)("EP_FAK") = dtKABPOS.Rows(0)("EP_ZIEL")
                    Else
                        dtKABPOS.Rows(0)("EP_FAK") = dtKABPOS.Rows(0)("EP_KAL")
                    End If
                    Try
                        ' A failed save is reported as a position locked by another user, and the
                        ' loop continues with the next row.
                        daKABPOS.Update(dtKABPOS)
                    Catch ex As Exception
                        BAR_Global.ASKText = ""
                        PutItemID(BAR_Global.ASKText, "T0", "Die Position kann nicht gespeichert werden!")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", "Die Position wird von einer anderen Anwendung/Benutzer gesperrt!")
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")
                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")
                        PutItemID(BAR_Global.ASKText, "BI", "F")
                        BAR_Global.DollarStatus = 0
                        Call BAR_Subs.ASK()
                    End Try
                Else

                End If
                ' Every row is deactivated after its turn, whether it was marked or not.
                ARow1.Activated = False
            Next
            BAR_Global.ASKText = ""
            PutItemID(BAR_Global.ASKText, "T0", "Es wurden '" & I & "' Positionen bearbeitet!")
            PutItemID(BAR_Global.ASKText, "T1", "")
            PutItemID(BAR_Global.ASKText, "T2", "")
            PutItemID(BAR_Global.ASKText, "T3", "")
            PutItemID(BAR_Global.ASKText, "T4", "")
            PutItemID(BAR_Global.ASKText, "T5", "")
            PutItemID(BAR_Global.ASKText, "B0", "OK")
            PutItemID(BAR_Global.ASKText, "B1", "")
            PutItemID(BAR_Global.ASKText, "B2", "")
            PutItemID(BAR_Global.ASKText, "B3", "")
            PutItemID(BAR_Global.ASKText, "B4", "")
            PutItemID(BAR_Global.ASKText, "B5", "")
            PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            Call BAR_Subs.ASK()
            If Not cmdKABPOS Is Nothing Then cmdKABPOS.Dispose()
            ' Runs only after a confirmed transfer, once the summary dialog has been closed.
            L_OZ_LESEN()
            L_OZ_LIST()
        End If
    End Sub
End Class
