' Loads the group "A" KABKOA rows for the current firm and project and spreads them over the
' form's nine column-definition combo boxes and the k1 to k9 fields. L_HOLE_DK runs the same
' query, binds every key other than 1 to 8 to DD_KA, and sets zbv_ka to the first such key when
' zbv_ka is still empty. L_HOLE_KA then fills slots 1 to 8 from fixed keys and slot 9 from zbv_ka,
' and preselects combo 9 from DD_KA.Value. In this file those two values are written only by
' L_HOLE_DK, so it must run first for slot 9 to be filled. Exceptions inside either query block
' are passed to Fehlermeldung and are not rethrown.
Option Explicit On
Imports System.Data.Odbc
Imports GL

Partial Public Class KABKK213
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Keeps every group "A" row in dtKABKOA_ALLE; the slot lookups below read it by row index, and
    ''' it also fills all nine combos.
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim SQL_KABKOA As New OdbcCommand
        SQL_KABKOA.Parameters.Clear()
        Try
            SQL_KABKOA.Connection = cnnPGMKAIBS
            ' ODBC placeholders are positional, so the parameters must be added in FIRMA, PROJEKT,
            ' GRUPPE order; the names given to Add are only labels.
            SQL_KABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            SQL_KABKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            SQL_KABKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            SQL_KABKOA.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            SQL_KABKOA.CommandType = CommandType.Text
            daKABKOA_ALLE.SelectCommand = SQL_KABKOA
            dtKABKOA_ALLE = New DataTable
            dtKABKOA_ALLE.Clear()
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)
            ' KABKOA_I holds the last row index, which is -1 when the project has no group "A"
            ' rows.
            KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1

        Catch ex As Exception
            ' Any failure in the query is reported with the current stack trace and swallowed, so
            ' the code below runs on whatever dtKABKOA_ALLE holds at that point.
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
        Finally
            ' Runs on both the success and the failure path, so the command is released either
            ' way.
            If Not SQL_KABKOA Is Nothing Then SQL_KABKOA.Dispose()
        End Try
        StartMerker = True
        Dim zf As Decimal = 0
        Dim zm As Decimal = 0
        Dim i As Integer = 0
        ' Each slot looks up its fixed key through KAS210_LEKA and reads row i only when
        ' DollarStatus is 0. For any other status the slot's k fields keep their earlier values,
        ' because nothing here resets them.
        KAS210.KAS210_LEKA("A", "1", i)
        If DollarStatus = 0 Then
            zm = iBSDec(dtKABKOA_ALLE.Rows(i).Item("ML"))
            zf = iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK"))
            k1_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            k1_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
            ' Only slot 1 multiplies: ML times BFAK, rounded to two places with halves away from
            ' zero. For example, ML 2.5 and BFAK 0.005 give 0.0125, stored as 0.02, where banker's
            ' rounding would give 0.01. Slots 2 to 9 take BFAK unchanged.
            k1_zuf = Math.Round(zm * zf, 2, MidpointRounding.AwayFromZero)

        End If
        KAS210.KAS210_LEKA("A", "2", i)
        If DollarStatus = 0 Then
            k2_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            k2_zuf = (iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")))
            k2_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
        End If
        KAS210.KAS210_LEKA("A", "3", i)
        If DollarStatus = 0 Then
            k3_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            k3_zuf = (iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")))
            k3_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
        End If
        KAS210.KAS210_LEKA("A", "4", i)
        If DollarStatus = 0 Then
            k4_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            k4_zuf = (iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")))
            k4_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
        End If
        KAS210.KAS210_LEKA("A", "5", i)
        If DollarStatus = 0 Then
            k5_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            k5_zuf = (iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")))
            k5_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
        End If
        KAS210.KAS210_LEKA("A", "6", i)
        If DollarStatus = 0 Then
            k6_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            k6_zuf = (iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")))
            k6_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
        End If
        KAS210.KAS210_LEKA("A", "7", i)
        If DollarStatus = 0 Then
            k7_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            k7_zuf = (iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")))
            k7_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
        End If
        KAS210.KAS210_LEKA("A", "8", i)
        If DollarStatus = 0 Then
            k8_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            k8_zuf = (iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")))
            k8_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
        End If
        ' Slot 9 uses the key picked for DD_KA (zbv_ka). With no key it gets an empty name and
        ' factor 1, and k9_koa keeps its previous value.
        If zbv_ka = "" Then
            ' keine KOA vorhanden oder festgelegt
            k9_bez = ""
            k9_zuf = 1

        Else
            KAS210.KAS210_LEKA("A", zbv_ka, i)
            If DollarStatus = 0 Then
                k9_bez = iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
                k9_zuf = (iBSDec(dtKABKOA_ALLE.Rows(i).Item("BFAK")))
                k9_koa = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim
            End If
        End If


        ' Eintragen nach SPALTENDEFINITIONEN
        tscb_SPADEF1.Items.Clear() : CType(tscb_SPADEF1, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe
        ' Like combo 1, every combo is emptied before refilling, so repeated calls do not pile up
        ' duplicate entries.
        tscb_SPADEF2.Items.Clear() : CType(tscb_SPADEF2, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe
        tscb_SPADEF3.Items.Clear() : CType(tscb_SPADEF3, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe
        tscb_SPADEF4.Items.Clear() : CType(tscb_SPADEF4, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe
        tscb_SPADEF5.Items.Clear() : CType(tscb_SPADEF5, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe
        tscb_SPADEF6.Items.Clear() : CType(tscb_SPADEF6, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe
        tscb_SPADEF7.Items.Clear() : CType(tscb_SPADEF7, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe
        tscb_SPADEF8.Items.Clear() : CType(tscb_SPADEF8, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe
        tscb_SPADEF9.Items.Clear() : CType(tscb_SPADEF9, ToolStripControlHost).BackColor = BAR_Global.HeaderFarbe

        ' ma121_n collects the text to preselect in combo n. It stays empty when no row carries
        ' the matching key, which leaves that combo's text blank.
        Dim ma121_1 As String = ""
        Dim ma121_2 As String = ""
        Dim ma121_3 As String = ""
        Dim ma121_4 As String = ""
        Dim ma121_5 As String = ""
        Dim ma121_6 As String = ""
        Dim ma121_7 As String = ""
        Dim ma121_8 As String = ""
        Dim ma121_9 As String = ""
        ' Every row is offered in all nine combos as NUMMER·KBEZ, so any column can be switched to
        ' any cost type and not only to its default.
        For i = 0 To dtKABKOA_ALLE.Rows.Count - 1
            tscb_SPADEF1.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            tscb_SPADEF2.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            tscb_SPADEF3.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            tscb_SPADEF4.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            tscb_SPADEF5.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            tscb_SPADEF6.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            tscb_SPADEF7.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            tscb_SPADEF8.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            tscb_SPADEF9.Items.Add(iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim)
            ' The ElseIf chain lets one row fill at most one preselection. Combo 9 is compared
            ' with DD_KA.Value only for keys other than 1 to 8, which matches DD_KA's list, since
            ' L_HOLE_DK leaves those keys out.
            If dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = "1" Then
                ma121_1 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            ElseIf dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = "2" Then
                ma121_2 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            ElseIf dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = "3" Then
                ma121_3 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            ElseIf dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = "4" Then
                ma121_4 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            ElseIf dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = "5" Then
                ma121_5 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            ElseIf dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = "6" Then
                ma121_6 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            ElseIf dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = "7" Then
                ma121_7 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            ElseIf dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = "8" Then
                ma121_8 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            ElseIf dtKABKOA_ALLE.Rows(i).Item("NUMMER").Trim = DD_KA.Value Then
                ma121_9 = iBSStr(dtKABKOA_ALLE.Rows(i).Item("NUMMER")).Trim & "·" & iBSStr(dtKABKOA_ALLE.Rows(i).Item("KBEZ")).Trim
            End If

        Next
        ' The texts are set after the loop, so each combo shows its default entry, or nothing when
        ' no row matched.
        CType(tscb_SPADEF1, ToolStripControlHost).Text = ma121_1
        CType(tscb_SPADEF2, ToolStripControlHost).Text = ma121_2
        CType(tscb_SPADEF3, ToolStripControlHost).Text = ma121_3
        CType(tscb_SPADEF4, ToolStripControlHost).Text = ma121_4
        CType(tscb_SPADEF5, ToolStripControlHost).Text = ma121_5
        CType(tscb_SPADEF6, ToolStripControlHost).Text = ma121_6
        CType(tscb_SPADEF7, ToolStripControlHost).Text = ma121_7
        CType(tscb_SPADEF8, ToolStripControlHost).Text = ma121_8
        CType(tscb_SPADEF9, ToolStripControlHost).Text = ma121_9

    End Sub
    ''' <summary>
    ''' Reads the same group "A" rows into dtKABKOA and turns every key outside 1 to 8 into an entry
    ''' of DD_KA.
    ''' </summary>
    Private Sub L_HOLE_DK()
        Dim SQL_KABKOA As New OdbcCommand
        SQL_KABKOA.Parameters.Clear()
        Try
            SQL_KABKOA.Connection = cnnPGMKAIBS
            SQL_KABKOA.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            SQL_KABKOA.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            SQL_KABKOA.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            SQL_KABKOA.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            SQL_KABKOA.CommandType = CommandType.Text
            daKABKOA.SelectCommand = SQL_KABKOA
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)
            Dim DtMaster As New DataTable
            DtMaster.Columns.Add("KEY", GetType(String))
            DtMaster.Columns.Add("DAT", GetType(String))
            For i As Integer = 0 To dtKABKOA.Rows.Count - 1
                Dim KEY As String = iBSStr(dtKABKOA.Rows(i).Item("NUMMER")).Trim
                Dim DAT As String = iBSStr(dtKABKOA.Rows(i).Item("KBEZ")).Trim
                ' Keys 1 to 8 are the fixed slots of L_HOLE_KA and are not offered in DD_KA.
                If KEY = "1" Or KEY = "2" Or KEY = "3" Or KEY = "4" Or KEY = "5" Or KEY = "6" Or KEY = "7" Or KEY = "8" Then
                    Continue For
                Else
                    ' erste Kostenart als Default übernehmen
                    If zbv_ka = "" Then
                        ' Rows arrive sorted by NUMMER, so the first remaining key becomes the
                        ' default, but only when zbv_ka is empty. A value already present is kept,
                        ' even one that is not in this list.
                        zbv_ka = KEY
                    End If

                End If
                ' For example, a row with NUMMER 12 and KBEZ "Extra" adds KEY "12", shown as "12
                ' Extra".
                DtMaster.Rows.Add(KEY, KEY & " " & DAT)
            Next
            DD_KA.DataSource = DtMaster
            DD_KA.DisplayMember = "DAT"
            DD_KA.ValueMember = "KEY"
            ' Assigning Value after binding selects zbv_ka's entry. When DtMaster has no rows,
            ' zbv_ka keeps whatever it held before.
            DD_KA.Value = zbv_ka
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New Fehlermeldung(st, ex)
        Finally
            If Not SQL_KABKOA Is Nothing Then SQL_KABKOA.Dispose()
        End Try

    End Sub

End Class
