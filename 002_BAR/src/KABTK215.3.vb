' Writes cost-estimate rows for one position into the KABEKT table and then refreshes the
' displayed totals. Both save methods key rows by PR_FIRMA, PROJEKT_NR, LEPO and a TL number, and
' both add rows to the shared dtKABEKT table and push each one through daKABEKT.Update as it is
' added. L_SPEICHERN_EKT turns the nine KA1–KA9 cells of one grid row into up to nine rows under
' TLAktuell. L_SPEICHERN_TLEKT deletes all rows for tlekt_akt, re-inserts every non-empty EKTTL
' grid row, and then rebuilds the OZANZ row text or prices from the first dtKABPOS row.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports combit.ListLabel27
Imports combit.ListLabel27.DataProviders
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports GL
Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Existing KABEKT rows for the key are only loaded, never deleted, so calling this twice for
    ''' the same key adds the rows again. Any load failure is reported and nothing is written.
    ''' </summary>
    Public Sub L_SPEICHERN_EKT(ByRef _ur As UltraGridRow)
        Dim cmdDB As New OdbcCommand
        Try
            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO
            cmdDB.Parameters.Add("TL", Odbc.OdbcType.Int).Value = TLAktuell
            cmdDB.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdDB
            dtKABEKT.Clear()
            ' A fresh DataTable replaces the old one, so the rows added below start from the
            ' schema and rows that Fill returns for this key.
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmdDB.Dispose()
        End Try

        Dim KATYP As String = ""
        Dim STD As New Decimal
        Dim KOS As New Decimal
        ' KA1 is stored as hours (STD) and KA2–KA9 as cost (KOS). For example, KA3 = "250" gives
        ' KATYP "3", STD 0 and KOS 250.
        For i As Integer = 1 To 9 Step 1
            STD = 0
            KOS = 0

            Select Case i
                Case 1
                    Try
                        ' An empty or Nothing cell leaves STD and KOS at 0, so that slot is
                        ' skipped below. KATYP may still hold an earlier value, but it is only
                        ' written with a non-zero amount.
                        If _ur.Cells("KA1").Value = "" Then Exit Try
                        KATYP = "1"
                        STD = iBSDec(_ur.Cells("KA1").Value)
                        KOS = 0
                    Catch ex As Exception
                        KATYP = "1"
                        STD = 0
                        KOS = 0
                    End Try
                Case 2
                    Try
                        If _ur.Cells("KA2").Value = "" Then Exit Try
                        KATYP = "2"
                        STD = 0
                        KOS = iBSDec(_ur.Cells("KA2").Value)
                    Catch ex As Exception
                        KATYP = "2"
                        STD = 0
                        KOS = 0
                    End Try
                Case 3
                    Try
                        If _ur.Cells("KA3").Value = "" Then Exit Try
                        KATYP = "3"
                        STD = 0
                        KOS = iBSDec(_ur.Cells("KA3").Value)
                    Catch ex As Exception
                        KATYP = "3"
                        STD = 0
                        KOS = 0
                    End Try
                Case 4
                    Try
                        If _ur.Cells("KA4").Value = "" Then Exit Try
                        KATYP = "4"
                        STD = 0
                        KOS = iBSDec(_ur.Cells("KA4").Value)
                    Catch ex As Exception
                        KATYP = "4"
                        STD = 0
                        KOS = 0
                    End Try
                Case 5
                    Try
                        If _ur.Cells("KA5").Value = "" Then Exit Try
                        KATYP = "5"
                        STD = 0
                        KOS = iBSDec(_ur.Cells("KA5").Value)
                    Catch ex As Exception
                        KATYP = "5"
                        STD = 0
                        KOS = 0
                    End Try
                Case 6
                    Try
                        If _ur.Cells("KA6").Value = "" Then Exit Try
                        KATYP = "6"
                        STD = 0
                        KOS = iBSDec(_ur.Cells("KA6").Value)
                    Catch ex As Exception
                        KATYP = "6"
                        STD = 0
                        KOS = 0
                    End Try
                Case 7
                    Try
                        If _ur.Cells("KA7").Value = "" Then Exit Try
                        KATYP = "7"
                        STD = 0
                        KOS = iBSDec(_ur.Cells("KA7").Value)
                    Catch ex As Exception
                        KATYP = "7"
                        STD = 0
                        KOS = 0
                    End Try
                Case 8
                    Try
                        If _ur.Cells("KA8").Value = "" Then Exit Try
                        KATYP = "8"
                        STD = 0
                        KOS = iBSDec(_ur.Cells("KA8").Value)
                    Catch ex As Exception
                        KATYP = "8"
                        STD = 0
                        KOS = 0
                    End Try
                Case 9
                    Try
                        If _ur.Cells("KA9").Value = "" Then Exit Try
                        KATYP = "9"
                        STD = 0
                        KOS = iBSDec(_ur.Cells("KA9").Value)
                    Catch ex As Exception
                        KATYP = "8"
                        STD = 0
                        KOS = 0
                    End Try
            End Select

            ' Only slots with a non-zero hours or cost value get a row.
            If Not (STD = 0 And KOS = 0) Then
                Try
                    Dim _row As DataRow = dtKABEKT.NewRow

                    _row("FIRMA") = PR_FIRMA
                    _row("PROJEKT") = PROJEKT_NR
                    _row("OZ") = LEPO
                    _row("TL") = TLAktuell
                    ' NR is offset by one from the slot, so KA1..KA9 become NR 2..10.
                    _row("NR") = i + 1
                    _row("STAMM") = iBSStr(_ur.Cells("SNR").Value).Trim
                    _row("BEZ") = iBSStr(_ur.Cells("BEZ").Value).Trim
                    _row("KA") = KATYP
                    _row("KOS") = KOS
                    _row("STD") = STD
                    _row("FAK") = 1
                    _row("LEI") = 1
                    _row("KOF") = 1

                    dtKABEKT.Rows.Add(_row)
                    ' Update sends the pending added rows. With the adapter's default behaviour
                    ' they are then accepted, so each call inserts only the newly added row. The
                    ' first failure stops the remaining slots, but rows already sent stay in the
                    ' database.
                    daKABEKT.Update(dtKABEKT)

                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim fm As New Fehlermeldung(st, ex, False, "")
                    Exit For
                Finally

                End Try
            End If

        Next

    End Sub

    Public Sub L_SPEICHERN_TLEKT()
        Dim i As Integer
        ' A zero tlekt_akt means no TL is open for editing, and nothing is recalculated or saved.
        If tlekt_akt = 0 Then Exit Sub

        ' The recalculation runs before the delete and insert, so the rows written below take
        ' whatever values it leaves in the grid.
        L_RECHNEN_TLEKT(tlekt_akt)

        Dim cmdDB As New OdbcCommand
        Try
            cmdDB.Connection = cnnPGMKAIBS

            cmdDB.Parameters.Clear()
            ' The old rows are deleted first, so each save renumbers NR from 1. If this delete
            ' fails, nothing is saved.
            cmdDB.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdDB.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdDB.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = LEPO
            ' ODBC parameters bind by position, so this fourth value fills the TL placeholder
            ' whatever name it is given.
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = tlekt_akt
            cmdDB.CommandType = CommandType.Text
            cmdDB.ExecuteNonQuery()
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            cmdDB.Dispose()
        End Try

        i = 0
        Try
            ' This reuses the dtKABEKT loaded earlier: NewRow needs its KABEKT columns to be
            ' present.
            For Each _ur As UltraGridRow In Me.EKTTL.Rows
                ' A grid row is skipped only when BEZ and KA_ are both empty and EP_ and STD are
                ' both 0. Otherwise it is stored with the next NR, so skipped rows leave no gaps.
                If Not (_ur.Cells("BEZ").Value = "" And _ur.Cells("KA_").Value = "" And _ur.Cells("EP_").Value = 0 And _ur.Cells("STD").Value = 0) Then
                    _ur.Selected = True
                    Try
                        Dim _row As DataRow = dtKABEKT.NewRow
                        i = i + 1
                        _row("FIRMA") = PR_FIRMA
                        _row("PROJEKT") = PROJEKT_NR
                        _row("OZ") = LEPO
                        _row("TL") = tlekt_akt
                        _row("NR") = i
                        _row("ART") = iBSStr(_ur.Cells("SDA").Value).Trim
                        _row("STAMM") = iBSStr(_ur.Cells("SNR").Value).Trim
                        _row("KATALOG") = iBSStr(_ur.Cells("KAT").Value).Trim
                        _row("BEZ") = iBSStr(_ur.Cells("BEZ").Value).Trim
                        _row("ME") = iBSStr(_ur.Cells("ME_").Value).Trim
                        _row("KA") = iBSStr(_ur.Cells("KA_").Value).Trim
                        _row("RAF") = iBSStr(_ur.Cells("RAF").Value).Trim
                        _row("RAL") = iBSStr(_ur.Cells("RAL").Value).Trim
                        _row("FAK") = iBSDec(_ur.Cells("FAK").Value)
                        _row("LEI") = iBSDec(_ur.Cells("LEI").Value)
                        _row("KOF") = iBSDec(_ur.Cells("KOF").Value)
                        If iBSStr(_ur.Cells("ART").Value).Trim = "S" Then
                            ' The round trip through a format string rounds the value to 4
                            ' decimals for hours, for example 1.23456 to 1.2346. Cost below is
                            ' rounded to 2 decimals, for example 12.3456 to 12.35.
                            Dim DEC_STD As Decimal = CDec(iBSDec(_ur.Cells("EIN").Value).ToString("#######0.0000"))
                            _row("STD") = iBSDec(DEC_STD)
                            _row("KOS") = 0
                        Else
                            Dim DEC_KOS As Decimal = CDec(iBSDec(_ur.Cells("EIN").Value).ToString("#######0.00"))
                            _row("KOS") = iBSDec(DEC_KOS)
                            _row("STD") = 0
                        End If

                        dtKABEKT.Rows.Add(_row)
                        daKABEKT.Update(dtKABEKT)
                    Catch ex As Exception
                        Dim st As New StackTrace
                        Dim fm As New Fehlermeldung(st, ex, False, "")
                        ' A failed insert leaves the rows inserted so far in place, along with the
                        ' delete already done. It also skips the refresh and the reset of
                        ' tlekt_akt below.
                        Exit Sub
                    Finally
                        cmdDB.Dispose()
                    End Try
                End If

                ' The row stays selected only while it is being written, which marks the row in
                ' progress in the grid.
                _ur.Selected = False
            Next
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        L_TLEKT_UP()
        tlekt_akt = 0
        ' StartMerker is held True through the grid updates below and reset only at the method's
        ' last line.
        StartMerker = True
        Me.TLEKT.Enabled = True
        Me.TLEKT.Focus()

        Try
            For Each _ur As UltraGridRow In Me.EKTTL.Rows
                For Each _uc As UltraGridCell In _ur.Cells
                    If _uc.Activated Then _uc.Activated = False
                    If _uc.Selected Then _uc.Selected = False
                Next
            Next
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
        End Try

        Dim textzusatzmengen As String = ""
        ' Everything from here reads dtKABPOS.Rows(0), which must exist. An empty table throws
        ' here, and this part is not caught.
        If iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")) = 0 Then
            textzusatzmengen = ""
        Else
            textzusatzmengen = "[" & iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim & "]"
        End If
        Dim textzusatzepgp As String = ""
        ' EP_ZIEL takes priority over EP_KAL. Only non-zero amounts are shown, and number
        ' separators follow the current culture.
        If iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")) <> 0 Then
            textzusatzepgp = "[" & iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL")).ToString("###,###,##0.00") & " €]"
        ElseIf iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")) <> 0 Then
            textzusatzepgp = "[" & iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
        Else
            textzusatzepgp = ""
        End If

        Dim Text1ep As String = ""
        ' Only the non-empty bracket parts are joined with " · ". For example, with 12.5 m and
        ' EP_KAL 3.2 in en-US, the text reads "<G_DROZ> · [12.500 m] · [3.20 €] · <TEXT>", with
        ' line breaks in TEXT turned into spaces.
        If textzusatzepgp <> "" And textzusatzmengen <> "" Then
            Text1ep = G_DROZ & " · " & textzusatzmengen & " · " & textzusatzepgp & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")
        ElseIf textzusatzepgp <> "" Then
            Text1ep = G_DROZ & " · " & textzusatzepgp & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")
        ElseIf textzusatzmengen <> "" Then
            Text1ep = G_DROZ & " · " & textzusatzmengen & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")
        Else
            Text1ep = G_DROZ & " · " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")
        End If

        ' In tree mode the text built above is replaced. The new text always shows both brackets,
        ' even when the value is 0, always uses EP_KAL, and joins the parts with plain spaces.
        ' Without tree mode, only the EP and GP cells are updated.
        If P_TREE = True Then
            Try
                textzusatzmengen = "[" & iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")).ToString("###,###,##0.000") & " " & iBSStr(dtKABPOS.Rows(0).Item("DIM")).Trim & "]"
                textzusatzepgp = "[" & iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00") & " €]"
                Text1ep = G_DROZ & " " & textzusatzmengen & textzusatzepgp & " " & iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim.Replace(vbNewLine, " ")
                ' Errors are ignored here, for example when OZANZ has no active row.
                Me.OZANZ.ActiveRow.Cells("TX").Value = Text1ep
            Catch ex As Exception
            End Try
        Else
            Try
                Me.OZANZ.ActiveRow.Cells("EP__").Value = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL")).ToString("###,###,##0.00")
                Me.OZANZ.ActiveRow.Cells("GP__").Value = iBSDec(dtKABPOS.Rows(0).Item("GP_KAL")).ToString("###,###,##0.00")
            Catch ex As Exception
            End Try
        End If
        Try
            ' The owner is notified through L_KABTK215_ANZ. If the owner is not a KABPO113, the
            ' cast fails and the error is silently ignored.
            CType(Me.Owner, KABPO113).L_KABTK215_ANZ()
        Catch ex As Exception

        Finally

        End Try

        StartMerker = False
    End Sub

End Class
