' Loads one project's rows from the KABKOA, KABPRZ and KABPOA tables over ODBC, filtered by
' PR_FIRMA and PROJEKT_NR, into the form's shared adapters and DataTables, then derives form state
' from them. L_HOLE_KA fills dtKABKOA_ALLE, sets the labels KAANZ_KA1 to KAANZ_KA9, and fills the
' k1_ to k9_ fields by reading dtKABKOA_ALLE at the Zeilenindex found after each
' KAS210.KAS210_LEKA call. L_HOLE_KOA builds the grid value list ka_ from group A, and L_HOLE_BA
' composes the folder path BAUAKTE_PROJEKT. L_HOLE_PA builds dtKABPOA with an added KEY column, so
' each record appears twice. Exceptions raised inside the Try blocks are reported through
' Fehlermeldung and not rethrown.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports GL
Imports GL.GLModule
Imports GL.UFModule

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' The second half indexes into dtKABKOA_ALLE, so that table must be filled by the query in the
    ''' first half before the slot lookups run.
    ''' </summary>
    Private Sub L_HOLE_KA()
        Dim CmdGroß As New OdbcCommand
        Dim Fab, Lb, Mln As Decimal
        Dim Zeilenindex As Integer
        CmdGroß.Parameters.Clear()
        Try
            CmdGroß.Connection = cnnPGMKAIBS
            CmdGroß.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? ORDER BY GRUPPE ASC, NUMMER ASC"
            CmdGroß.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdGroß.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CmdGroß.CommandType = CommandType.Text
            daKABKOA_ALLE.SelectCommand = CmdGroß
            dtKABKOA_ALLE = New DataTable
            daKABKOA_ALLE.Fill(dtKABKOA_ALLE)
            ' KABKOA_I ends up as the last valid row index, or -1 when the project has no KABKOA
            ' rows.
            KABKOA_I = dtKABKOA_ALLE.Rows.Count - 1
            ' Rows come sorted by GRUPPE and then NUMMER, and this loop ignores GRUPPE. When
            ' several groups share a number, the label ends up with the KBEZ of the last group in
            ' sort order. Numbers outside 1 to 9 change no label, and a label with no matching row
            ' keeps its earlier text.
            For Zeile As Integer = 0 To dtKABKOA_ALLE.Rows.Count - 1
                If iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "1" Then
                    KAANZ_KA1.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                ElseIf iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "2" Then
                    KAANZ_KA2.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                ElseIf iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "3" Then
                    KAANZ_KA3.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                ElseIf iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "4" Then
                    KAANZ_KA4.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                ElseIf iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "5" Then
                    KAANZ_KA5.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                ElseIf iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "6" Then
                    KAANZ_KA6.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                ElseIf iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "7" Then
                    KAANZ_KA7.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                ElseIf iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "8" Then
                    KAANZ_KA8.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                ElseIf iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("NUMMER")).Trim = "9" Then
                    KAANZ_KA9.Text = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeile).Item("KBEZ")).Trim
                End If
            Next Zeile
        Catch ex As Exception
            ' The error is only reported, so execution still goes on to the slot lookups below
            ' after a failed query.
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not CmdGroß Is Nothing Then CmdGroß.Dispose()
        End Try
        Fab = 0
        Lb = 0
        Mln = 0
        Zeilenindex = 0
        ' Each lookup passes group "A" and a slot number. DollarStatus = 0 is treated as a hit,
        ' and Zeilenindex is then used as the row index into dtKABKOA_ALLE.
        KAS210.KAS210_LEKA("A", "1", Zeilenindex)
        If DollarStatus = 0 Then
            Mln = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ML"))
            Fab = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
            Lb = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k1_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            ' Each flag starts as "T" and becomes "F" only when iBSBool of the column gives False.
            k1_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k1_mfa = "F"
            k1_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k1_mls = "F"
            ' Only slot 1 combines ML with the factors: k1_mln = ML * ZFAK and k1_mlb = ML * BFAK,
            ' each rounded to two decimals with midpoints away from zero. For example, ML 10 and
            ' ZFAK 0.1225 give 1.225, which is stored as 1.23 rather than the banker's-rounding
            ' 1.22.
            k1_mln = System.Math.Round(Mln * Fab, 2, MidpointRounding.AwayFromZero)
            k1_mlb = System.Math.Round(Mln * Lb, 2, MidpointRounding.AwayFromZero)
        Else
            ' A slot with no hit gets the text "Nicht belegt", both flags "T" and both amounts 1.
            k1_bez = "Nicht belegt" : k1_mfa = "T" : k1_mls = "T" : k1_mln = 1 : k1_mlb = 1
        End If
        KAS210.KAS210_LEKA("A", "2", Zeilenindex)
        If DollarStatus = 0 Then
            ' Slots 2 to 9 store BFAK in kN_zuf and ZFAK in kN_zfa as read, without ML and without
            ' rounding, unlike slot 1.
            k2_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            k2_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k2_mfa = "F"
            k2_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k2_mls = "F"
            k2_zuf = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k2_zfa = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
        Else
            ' A slot with no hit gets the text "Nicht belegt", both flags "T" and both factors 1.
            k2_bez = "Nicht belegt" : k2_mfa = "T" : k2_mls = "T" : k2_zuf = 1 : k2_zfa = 1
        End If
        KAS210.KAS210_LEKA("A", "3", Zeilenindex)
        If DollarStatus = 0 Then
            k3_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            k3_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k3_mfa = "F"
            k3_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k3_mls = "F"
            k3_zuf = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k3_zfa = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
        Else
            k3_bez = "Nicht belegt" : k3_mfa = "T" : k3_mls = "T" : k3_zuf = 1 : k3_zfa = 1
        End If
        KAS210.KAS210_LEKA("A", "4", Zeilenindex)
        If DollarStatus = 0 Then
            k4_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            k4_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k4_mfa = "F"
            k4_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k4_mls = "F"
            k4_zuf = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k4_zfa = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
        Else
            k4_bez = "Nicht belegt" : k4_mfa = "T" : k4_mls = "T" : k4_zuf = 1 : k4_zfa = 1
        End If
        KAS210.KAS210_LEKA("A", "5", Zeilenindex)
        If DollarStatus = 0 Then
            k5_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            k5_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k5_mfa = "F"
            k5_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k5_mls = "F"
            k5_zuf = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k5_zfa = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
        Else
            k5_bez = "Nicht belegt" : k5_mfa = "T" : k5_mls = "T" : k5_zuf = 1 : k5_zfa = 1
        End If
        KAS210.KAS210_LEKA("A", "6", Zeilenindex)
        If DollarStatus = 0 Then
            k6_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            k6_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k6_mfa = "F"
            k6_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k6_mls = "F"
            k6_zuf = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k6_zfa = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
        Else
            k6_bez = "Nicht belegt" : k6_mfa = "T" : k6_mls = "T" : k6_zuf = 1 : k6_zfa = 1
        End If
        KAS210.KAS210_LEKA("A", "7", Zeilenindex)
        If DollarStatus = 0 Then
            k7_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            k7_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k7_mfa = "F"
            k7_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k7_mls = "F"
            k7_zuf = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k7_zfa = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
        Else
            k7_bez = "Nicht belegt" : k7_mfa = "T" : k7_mls = "T" : k7_zuf = 1 : k7_zfa = 1
        End If
        KAS210.KAS210_LEKA("A", "8", Zeilenindex)
        If DollarStatus = 0 Then
            k8_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            k8_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k8_mfa = "F"
            k8_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k8_mls = "F"
            k8_zuf = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k8_zfa = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
        Else
            k8_bez = "Nicht belegt" : k8_mfa = "T" : k8_mls = "T" : k8_zuf = 1 : k8_zfa = 1
        End If
        ' Slot 9 is the last slot looked up. A group A row numbered 10 or higher stays in
        ' dtKABKOA_ALLE but feeds neither a label nor a kN field.
        KAS210.KAS210_LEKA("A", "9", Zeilenindex)
        If DollarStatus = 0 Then
            k9_bez = iBSStr(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("KBEZ")).Trim
            k9_mfa = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_FAK")) Then k9_mfa = "F"
            k9_mls = "T" : If Not iBSBool(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("MIT_LEI")) Then k9_mls = "F"
            k9_zuf = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("BFAK"))
            k9_zfa = iBSDec(dtKABKOA_ALLE.Rows.Item(Zeilenindex).Item("ZFAK"))
        Else
            k9_bez = "Nicht belegt" : k9_mfa = "T" : k9_mls = "T" : k9_zuf = 1 : k9_zfa = 1
        End If
    End Sub


    ''' <summary>
    ''' Reads only group "A" rows, ordered by NUMMER, and turns them into the grid value list ka_ on
    ''' EKTTL.
    ''' </summary>
    Private Sub L_HOLE_KOA()
        Dim CmdKlein As New OdbcCommand
        CmdKlein.Parameters.Clear()
        Try
            CmdKlein.Connection = cnnPGMKAIBS
            CmdKlein.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER ASC"
            CmdKlein.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdKlein.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CmdKlein.Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            CmdKlein.CommandType = CommandType.Text
            daKABKOA.SelectCommand = CmdKlein
            ' A fresh table on each call keeps rows from an earlier call from piling up in
            ' dtKABKOA.
            dtKABKOA = New DataTable
            dtKABKOA.Clear()
            daKABKOA.Fill(dtKABKOA)
            ' With no group A rows, the method returns before the value list ka_ is added to the
            ' grid.
            If dtKABKOA.Rows.Count = 0 Then Exit Sub
            EKTTL.DisplayLayout.ValueLists.Add("ka_")
            Dim NewItem As New Infragistics.Win.ValueListItem
            Dim kaEinzel, KurzText As String
            For Zeile As Integer = 0 To dtKABKOA.Rows.Count - 1
                With EKTTL.DisplayLayout.ValueLists("ka_").ValueListItems
                    kaEinzel = iBSStr(dtKABKOA.Rows.Item(Zeile).Item("NUMMER")).Trim
                    KurzText = iBSStr(dtKABKOA.Rows.Item(Zeile).Item("KBEZ")).Trim
                    ' Each item has NUMMER as its data value and "NUMMER-KBEZ" as its display
                    ' text. For example, NUMMER "3" with KBEZ "Beton" shows as "3-Beton".
                    .Add(kaEinzel, kaEinzel & "-" & KurzText)
                End With
            Next Zeile
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            ' Exit Sub inside Catch still runs Finally, so the command is disposed on the error
            ' path too.
            Exit Sub
        Finally
            If Not CmdKlein Is Nothing Then CmdKlein.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds BAUAKTE_PROJEKT from the base folder BAUAKTE, the value stored under BAUAKTE in the
    ''' project's KABPRZ data, and the optional subfolder BAUAKTE_PR.
    ''' </summary>
    Private Sub L_HOLE_BA()
        ' This exit comes before the reset, so an empty BAUAKTE leaves BAUAKTE_PROJEKT at its
        ' previous value. Every later exit leaves it as "".
        If BAUAKTE = "" Then Exit Sub
        BAUAKTE_PROJEKT = ""
        Dim BAUAKTEN As String = ""
        Dim CmdGroß As New OdbcCommand
        CmdGroß.Parameters.Clear()
        Try
            CmdGroß.Connection = cnnPGMKAIBS
            CmdGroß.CommandText = "SELECT * FROM KABPRZ WHERE FIRMA = ? AND PROJEKT = ?"
            CmdGroß.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdGroß.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CmdGroß.CommandType = CommandType.Text
            daKABPRZ.SelectCommand = CmdGroß
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)
            If dtKABPRZ.Rows.Count = 0 Then Exit Sub
            ' Only the first KABPRZ row is used. CStr of a DBNull DATEN throws
            ' InvalidCastException, which the Catch reports while BAUAKTE_PROJEKT stays "".
            BAUAKTEN = iBSStr(GetItemID(CStr(dtKABPRZ.Rows.Item(0).Item("DATEN")), "BAUAKTE"))
            ' A value shorter than four characters, including an empty one, leaves the path empty.
            If BAUAKTEN.Length < 4 Then Exit Sub
            ' With BAUAKTE "D:\Akten" and BAUAKTEN "2041", the path is "D:\Akten\2041". If
            ' BAUAKTE_PR is "Plan", it becomes "D:\Akten\2041\Plan".
            If iBSStr(BAUAKTE_PR).Trim = "" Then
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTEN
            Else
                BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTEN & "\" & BAUAKTE_PR
            End If
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If Not CmdGroß Is Nothing Then CmdGroß.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Uses its own connection rather than cnnPGMKAIBS, and leaves dtKABPOA holding each KABPOA
    ''' record twice: once keyed by NUMMER and once by trimmed KURZ.
    ''' </summary>
    Public Sub L_HOLE_PA()
        Dim wcnnKAIBS As New OdbcConnection
        wcnnKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
        ' Open runs outside the Try, so a connection failure goes to the caller unreported instead
        ' of through Fehlermeldung.
        wcnnKAIBS.Open()
        Dim wcmdPARA As New OdbcCommand
        Try
            wcmdPARA.Connection = wcnnKAIBS
            wcmdPARA.CommandText = "SELECT * FROM KABPOA WHERE FIRMA = ? AND PROJEKT = ?"
            wcmdPARA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            wcmdPARA.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            wcmdPARA.CommandType = CommandType.Text
            daKABPOA.SelectCommand = wcmdPARA
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            ' KEY is added after Fill as a string column, so NUMMER is stored in it as text.
            dtKABPOA.Columns.Add("KEY", GetType(System.String))
            For Each row As DataRow In dtKABPOA.Rows
                row("KEY") = row("NUMMER")
                row("BEZEICHNUNG") = iBSStr(row("BEZEICHNUNG")).Trim
            Next

            ' The view is unsorted and unfiltered, so rows added to dtKABPOA show up at its end.
            ' The loop bounds are fixed when the loop starts, so indices 0 to n-1 still point at
            ' the original rows while copies are appended.
            Dim dv As System.Data.DataView = New System.Data.DataView(dtKABPOA)
            Dim drv As System.Data.DataRowView
            Dim drANLAGEN As System.Data.DataRow
            ' With originals (NUMMER 1, KURZ "AB") and (NUMMER 2, KURZ "CD"), the copies are
            ' appended in reverse order. The final keys are "1", "2", "CD", "AB".
            For ii As Integer = dv.Count - 1 To 0 Step -1
                drv = dv.Item(ii)
                drANLAGEN = dtKABPOA.NewRow
                For Each colANLAGEN As System.Data.DataColumn In dtKABPOA.Columns
                    ' KURZ is written only into KEY, so the copy's own KURZ column stays DBNull.
                    ' The KEY column is skipped, so the copy's KEY comes only from KURZ.
                    If colANLAGEN.ColumnName = "KURZ" Then
                        drANLAGEN("KEY") = iBSStr(drv(colANLAGEN.ColumnName)).Trim
                    Else
                        If colANLAGEN.ColumnName = "KEY" Then Continue For
                        drANLAGEN(colANLAGEN.ColumnName) = drv(colANLAGEN.ColumnName)
                    End If
                Next
                dtKABPOA.Rows.Add(drANLAGEN)
            Next
        Catch ex As Exception
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
        Finally
            If Not wcmdPARA Is Nothing Then wcmdPARA.Dispose()
            ' The connection is closed in Finally, so it is released even when loading fails.
            If Not wcnnKAIBS Is Nothing Then wcnnKAIBS.Close()
        End Try
    End Sub

End Class
