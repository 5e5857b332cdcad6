' Saves the edited KASGEW record for the current company, type and number. L_SPEICHERN reloads
' that row through daKASGEW and overwrites its descriptions, TEXT and RAB_PRO from the form. It
' also packs the positive BNR values of the BIANZ grid into the ten SUB columns. For type W with a
' changed RAB_PRO, it asks through BAR_Subs.ASK and then copies the new rate into every KASMAT
' record whose WG matches the number. L_ANZ then runs and the matching GWANZ row receives the new
' BEZ1 text; a failure while writing the record ends the method before these later steps.
Option Explicit On

Imports System.Data.Odbc
Imports CYLARIA.ENTW.iBS
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Math
Imports System.Linq
Imports GL


Partial Class KASGW006
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region " Vom Windows Form Designer für die Objekteigenschaften benötigt. "

#End Region

    Public Sub L_SPEICHERN()

        Dim cmd As New OdbcCommand
        cmd.Parameters.Clear()

        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KASGEW WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.GW_FIRMA
            cmd.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = H_NUMMER.Value
            cmd.CommandType = CommandType.Text

            daKASGEW.SelectCommand = cmd
            ' A fresh table on each call means no rows from an earlier save remain, so Rows(0)
            ' below is the row just read by this select.
            dtKASGEW = New DataTable
            dtKASGEW.Clear()
            daKASGEW.Fill(dtKASGEW)

        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            cmd.Dispose()
        End Try

        Try

            ' Rows(0) assumes the select found a row. With none, the indexer throws, the catch
            ' reports it and the method exits without saving, updating materials or refreshing the
            ' grids.
            dtKASGEW.Rows(0)("BEZ1") = iBSStr(BEZ1.Value).Trim
            dtKASGEW.Rows(0)("BEZ2") = iBSStr(BEZ2.Value).Trim
            ' All ten slots are zeroed first, so slots from the previous save are cleared and the
            ' loop below can treat 0 as a free slot.
            dtKASGEW.Rows(0)("SUB01") = 0
            dtKASGEW.Rows(0)("SUB02") = 0
            dtKASGEW.Rows(0)("SUB03") = 0
            dtKASGEW.Rows(0)("SUB04") = 0
            dtKASGEW.Rows(0)("SUB05") = 0
            dtKASGEW.Rows(0)("SUB06") = 0
            dtKASGEW.Rows(0)("SUB07") = 0
            dtKASGEW.Rows(0)("SUB08") = 0
            dtKASGEW.Rows(0)("SUB09") = 0
            dtKASGEW.Rows(0)("SUB10") = 0

            ' Each row whose BNR gives a value above 0 goes into the first slot still at 0, in
            ' grid order. For example, rows with BNR 5, 0, 7 give SUB01 = 5 and SUB02 = 7, and
            ' SUB03 to SUB10 stay 0. Rows giving 0 or less are skipped, and duplicate numbers are
            ' stored again in separate slots.
            For Each row As UltraGridRow In BIANZ.Rows
                If iBSInt(row.Cells("BNR").Value) > 0 Then
                    If dtKASGEW.Rows(0)("SUB01") = 0 Then
                        dtKASGEW.Rows(0)("SUB01") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB02") = 0 Then
                        dtKASGEW.Rows(0)("SUB02") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB03") = 0 Then
                        dtKASGEW.Rows(0)("SUB03") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB04") = 0 Then
                        dtKASGEW.Rows(0)("SUB04") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB05") = 0 Then
                        dtKASGEW.Rows(0)("SUB05") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB06") = 0 Then
                        dtKASGEW.Rows(0)("SUB06") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB07") = 0 Then
                        dtKASGEW.Rows(0)("SUB07") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB08") = 0 Then
                        dtKASGEW.Rows(0)("SUB08") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB09") = 0 Then
                        dtKASGEW.Rows(0)("SUB09") = iBSInt(row.Cells("BNR").Value)
                    ElseIf dtKASGEW.Rows(0)("SUB10") = 0 Then
                        dtKASGEW.Rows(0)("SUB10") = iBSInt(row.Cells("BNR").Value)
                    Else
                        ' An eleventh positive BNR shows this warning with a single OK button and
                        ' stops the loop. The ten numbers already placed are still saved along
                        ' with the rest of the row.
                        BAR_Global.ASKText = ""
                        UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es können nur maximal '10' Bieter gespeichert werden!")
                        UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        UFModule.PutItemID(BAR_Global.ASKText, "B1", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                        UFModule.PutItemID(BAR_Global.ASKText, "BI", "W")
                        BAR_Global.DollarStatus = 0

                        BAR_Subs.ASK()

                        Exit For
                    End If
                End If
            Next

            dtKASGEW.Rows(0)("TEXT") = iBSStr(KOM.Value).Trim
            dtKASGEW.Rows(0)("RAB_PRO") = RAB_PRO.Value

            ' Update writes back the row loaded above. If it fails, the catch exits, so no
            ' material rates are changed and the grids are not refreshed.
            daKASGEW.Update(dtKASGEW)

        Catch ex As Exception
            Dim MyFehler As New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally

        End Try

        ' The material update is offered only for type W, and only when the entered rate differs
        ' from RAB_PRO_ORG.
        If DD_TYP.Value = "W" And RAB_PRO.Value <> RAB_PRO_ORG Then
            Dim cmdKASGEW As New OdbcCommand
            cmdKASGEW.Parameters.Clear()

            Try
                cmdKASGEW.Connection = cnnPGMKAIBS
                ' Materials are read by company MA_FIRMA and by goods group equal to this group
                ' number.
                cmdKASGEW.CommandText = "SELECT * FROM KASMAT WHERE FIRMA = ? AND WG = ?"
                cmdKASGEW.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.MA_FIRMA
                cmdKASGEW.Parameters.Add("WG", OdbcType.Char).Value = H_NUMMER.Value
                cmdKASGEW.CommandType = CommandType.Text

                daKASMAT.SelectCommand = cmdKASGEW
                dtKASMAT = New DataTable
                dtKASMAT.Clear()
                daKASMAT.Fill(dtKASMAT)

                If dtKASMAT.Rows.Count > 0 Then

                    BAR_Global.ASKText = ""
                    ' The question shows how many materials matched and the rate with two
                    ' decimals, so an entry of 7.5 is shown as 7.50%.
                    UFModule.PutItemID(BAR_Global.ASKText, "T0", "Es existieren '" & CStr(dtKASMAT.Rows.Count) & "' Materialsätze mit der Warengruppe '" & H_NUMMER.Value & "'!")
                    UFModule.PutItemID(BAR_Global.ASKText, "T1", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T2", "Soll der eingegebenen " & _
                                          "Rabattsatz von '" & iBSDec(RAB_PRO.Value).ToString("##0.00") & "%' jetzt in diese Materialsätze " & _
                                          "übernommen werden?")
                    UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T4", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "T5", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    UFModule.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                    UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                    UFModule.PutItemID(BAR_Global.ASKText, "BI", "?")
                    ' DollarStatus is reset to 0 before each ASK call so the value tested
                    ' afterwards comes from this question alone.
                    BAR_Global.DollarStatus = 0

                    BAR_Subs.ASK()

                    ' If ASK leaves DollarStatus above 1, the method returns at once. The
                    ' materials keep their rate, and L_ANZ, the GWANZ refresh and the focus change
                    ' are skipped as well.
                    If BAR_Global.DollarStatus > 1 Then
                        Exit Sub
                    Else
                        ' One UPDATE is sent per material, keyed by MA_FIRMA and the trimmed
                        ' NUMMER. Each has its own Try, so a failing row is reported and the
                        ' remaining rows are still updated. There is no transaction, so a run can
                        ' leave only some materials changed.
                        For iZ As Int32 = 0 To dtKASMAT.Rows.Count - 1
                            Dim cmdKASMAT As New OdbcCommand
                            Try
                                cmdKASMAT.Connection = cnnPGMKAIBS
                                cmdKASMAT.Parameters.Clear()
                                cmdKASMAT.CommandText = "UPDATE KASMAT SET RAB_PRO = ? WHERE FIRMA = ? AND NUMMER = ?"
                                cmdKASMAT.Parameters.Add("RAB_PRO", OdbcType.Decimal).Value = iBSDec(RAB_PRO.Value)
                                cmdKASMAT.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.MA_FIRMA
                                cmdKASMAT.Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(dtKASMAT.Rows(iZ)("NUMMER")).Trim
                                cmdKASMAT.CommandType = CommandType.Text

                                cmdKASMAT.ExecuteNonQuery()

                            Catch ex As Exception
                                Dim MyFehler As New Fehlermeldung(New StackTrace(), ex, False, "")
                            Finally
                                cmdKASMAT.Dispose()
                            End Try
                        Next
                    End If
                End If

            Catch ex As Exception
                Dim MyFehler As New Fehlermeldung(New StackTrace(), ex, False, "")
            Finally
                cmdKASGEW.Dispose()
            End Try
        End If

        ' L_ANZ runs only after the record, and any chosen material rates, have been written.
        L_ANZ()

        ' Only the first GWANZ row whose trimmed GNR equals H_NUMMER gets the new BEZ1 text, so
        ' the list shows the saved name. An error while setting the cell is ignored.
        For Each row As UltraGridRow In GWANZ.Rows
            If iBSStr(row.Cells("GNR").Value).Trim = H_NUMMER.Value Then
                Try
                    row.Cells("BEZ").Value = iBSStr(BEZ1.Value).Trim
                Catch ex As Exception

                End Try
                Exit For
            End If
        Next

        ' Focus returns to the number field once saving is complete.
        H_NUMMER.Focus()
    End Sub

End Class
