' Copies the calculation of one position from a source project (QProjekt) to a target position in
' ZProjekt, and lists the target project's positions that have no calculated unit price in the
' grid ZPANZ. L_OZ_KOPIEREN optionally copies EP_ZIEL in KABPOS, then replaces the target's KABTL
' rows and then its KABEKT rows with copies of the source rows. All work goes through the form's
' shared connection cnnPGMKAIBS, the firm number PR_FIRMA and the form-level data adapters and
' tables (daKABTL/dtKABTL, daKABEKT/dtKABEKT, daKABPOS/dtKABPOS), which each step refills before
' use. L_HOLE_ZP fills dtKABPOS with extra display columns, and a double click on a grid row
' empties that row's QDOZ and QUOZ cells.
Imports System.Text
Imports System.Math
Imports System.Data.Odbc
Imports System.IO.StringReader
Imports Microsoft.Win32

Imports BAR.BAR_Subs
Imports BAR.BAR_Global
Imports GL
Imports GL.GLModule
Imports GL.UFModule
Imports GL.DBZugriff


Partial Class KABKA215
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ë...Ë L_OZ_KOPIEREN"
#End Region
#Region "Ë...Ë L_OZ_KOPIEREN"
    ''' <summary>
    ''' Copies one source position (_qoz in QProjekt) onto target position _zoz in ZProjekt. When
    ''' the menu option is checked it copies the target unit price first. It then replaces the
    ''' target's partial services (KABTL) and cost items (KABEKT) with copies of the source's.
    ''' _AnzTL receives the number of source partial services read, or the number copied if an
    ''' insert fails.
    ''' </summary>
    Private Sub L_OZ_KOPIEREN(_qoz As String, _zoz As String, ByRef _AnzTL As Integer)

        ' The outer and inner Try blocks have empty Catch clauses, so any failure in the
        ' unit-price step is ignored and the copy of partial services still runs.
        Try
            ' The source position is read first. EP_ZIEL is written only when that position
            ' exists, and it is taken from the first row found.
            If tsm_ZEP.Checked = True Then
                Dim CMD_KABPO1 As New OdbcCommand
                CMD_KABPO1.Parameters.Clear()
                Try
                    CMD_KABPO1.Connection = cnnPGMKAIBS
                    CMD_KABPO1.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD_KABPO1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                    CMD_KABPO1.Parameters.Add("PROJEKT", OdbcType.Char).Value = QProjekt
                    CMD_KABPO1.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
                    CMD_KABPO1.CommandType = CommandType.Text
                    daKABPO1.SelectCommand = CMD_KABPO1
                    dtKABPO1 = New DataTable
                    daKABPO1.Fill(dtKABPO1)
                    If dtKABPO1.Rows.Count > 0 Then
                        Try
                            With CMD_KABPO1
                                .Connection = cnnPGMKAIBS
                                .Parameters.Clear()
                                .CommandText = "UPDATE KABPOS SET EP_ZIEL = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                .Parameters.Add("EP_ZIEL", OdbcType.Decimal).Value = dtKABPO1.Rows(0).Item("EP_ZIEL")
                                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                                .Parameters.Add("PROJEKT", OdbcType.Char).Value = ZProjekt
                                .Parameters.Add("OZ", OdbcType.Char).Value = _zoz
                                .CommandType = CommandType.Text
                                .ExecuteNonQuery()
                            End With
                        Catch ex As Exception
                        Finally
                            ' Runs after the UPDATE, and also after a failed one, so this command
                            ' object is not used again.
                            If CMD_KABPO1 IsNot Nothing Then
                                CMD_KABPO1.Dispose()
                            End If
                        End Try

                    End If

                Catch ex As Exception
                End Try

            End If

        Catch ex As Exception
        End Try

        ' One command object is reused for the source read, the target delete and the second
        ' source read. Parameters are cleared before each new statement because they are
        ' positional '?' markers.
        Dim CMD_TL As New OdbcCommand
        Try

            CMD_TL.Connection = cnnPGMKAIBS
            CMD_TL.Parameters.Clear()
            CMD_TL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CMD_TL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD_TL.Parameters.Add("PROJEKT", OdbcType.Char).Value = QProjekt
            CMD_TL.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            CMD_TL.CommandType = CommandType.Text
            daKABTL.SelectCommand = CMD_TL
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' If the source position has no partial services, the method returns here before
            ' anything is deleted. The target's KABTL and KABEKT rows stay as they are, and _AnzTL
            ' keeps the value the caller passed in.
            If dtKABTL.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally

        End Try
        ' Set from the rows read, before any insert, so this is the source count. It is lowered to
        ' the number of rows written if an insert fails.
        _AnzTL = dtKABTL.Rows.Count

        ' The old partial services of the target position are deleted first. Without this step,
        ' the copied rows would be added next to the existing ones.
        Try

            'First Delete entry's of KABTL
            CMD_TL.Connection = cnnPGMKAIBS
            CMD_TL.Parameters.Clear()
            CMD_TL.CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CMD_TL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD_TL.Parameters.Add("PROJEKT", OdbcType.Char).Value = ZProjekt
            CMD_TL.Parameters.Add("OZ", OdbcType.Char).Value = _zoz
            CMD_TL.CommandType = CommandType.Text
            CMD_TL.ExecuteNonQuery()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally

        End Try

        ' The target's cost items are deleted here, before the source cost items are read. If the
        ' source has none (see the exit further down), the target position ends up with no KABEKT
        ' rows at all.
        Dim CMD_EKT As New OdbcCommand
        Try

            CMD_EKT.Connection = cnnPGMKAIBS
            CMD_EKT.Parameters.Clear()
            CMD_EKT.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CMD_EKT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD_EKT.Parameters.Add("PROJEKT", OdbcType.Char).Value = ZProjekt
            CMD_EKT.Parameters.Add("OZ", OdbcType.Char).Value = _zoz
            CMD_EKT.CommandType = CommandType.Text
            CMD_EKT.ExecuteNonQuery()

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally

        End Try

        ' The source partial services are read again into a fresh table. The new rows are then
        ' built from this table's schema and written through daKABTL, whose SelectCommand now
        ' matches it.
        Try

            CMD_TL.Connection = cnnPGMKAIBS
            CMD_TL.Parameters.Clear()
            CMD_TL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CMD_TL.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD_TL.Parameters.Add("PROJEKT", OdbcType.Char).Value = QProjekt
            CMD_TL.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            CMD_TL.CommandType = CommandType.Text
            daKABTL.SelectCommand = CMD_TL
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' Leaving here, after the deletes, would leave the target with no partial services and
            ' no cost items.
            If dtKABTL.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally

        End Try

        ' VB evaluates the upper bound once at loop entry. The rows appended inside the loop are
        ' therefore not visited again, and only the source rows read above are copied.
        For KABTL1 As Integer = 0 To dtKABTL.Rows.Count - 1
            Try


                ' The new row keeps the source NR but takes the target's key (FIRMA, PROJEKT, OZ).
                ' ART is set to an empty string and BA to zero, not copied.
                Dim NewKABTLRow As DataRow = dtKABTL.NewRow
                NewKABTLRow("FIRMA") = PR_FIRMA
                NewKABTLRow("PROJEKT") = ZProjekt
                NewKABTLRow("OZ") = _zoz
                NewKABTLRow("NR") = iBSInt(dtKABTL.Rows(KABTL1).Item("NR"))
                NewKABTLRow("ART") = ""
                NewKABTLRow("STAMM") = iBSStr(dtKABTL.Rows(KABTL1).Item("STAMM").ToString).Trim
                NewKABTLRow("BEZ") = iBSStr(dtKABTL.Rows(KABTL1).Item("BEZ").ToString).Trim
                NewKABTLRow("ME") = iBSStr(dtKABTL.Rows(KABTL1).Item("ME").ToString).Trim
                NewKABTLRow("BA") = 0
                ' A leading comma gets a "0" in front, and so does each comma that directly
                ' follows + - * / : ( or ). For example, ",5*,25+(,1)" becomes "0,5*0,25+(0,1)".
                ' An empty RAF is copied unchanged.
                NewKABTLRow("RAF") = iBSStr(dtKABTL.Rows(KABTL1).Item("RAF")).Trim
                If iBSStr(dtKABTL.Rows(KABTL1).Item("RAF")).Trim <> "" Then
                    If iBSStr(dtKABTL.Rows(KABTL1).Item("RAF")).Trim.Substring(0, 1) = "," Then
                        NewKABTLRow("RAF") = "0" & iBSStr(dtKABTL.Rows(KABTL1).Item("RAF")).Trim
                    End If
                    Dim RAFSB As New System.Text.StringBuilder
                    RAFSB.Append(iBSStr(NewKABTLRow("RAF")).Trim)
                    RAFSB.Replace("+,", "+0,")
                    RAFSB.Replace("-,", "-0,")
                    RAFSB.Replace("*,", "*0,")
                    RAFSB.Replace("/,", "/0,")
                    RAFSB.Replace(":,", ":0,")
                    RAFSB.Replace("(,", "(0,")
                    RAFSB.Replace("),", ")0,")
                    NewKABTLRow("RAF") = RAFSB.ToString
                End If
                NewKABTLRow("FAK") = iBSDec(dtKABTL.Rows(KABTL1).Item("FAK"))
                NewKABTLRow("RAL") = iBSStr(dtKABTL.Rows(KABTL1).Item("RAL")).Trim
                ' RAL is normalised by the same rules as RAF. For example, "2/,5" becomes "2/0,5".
                If iBSStr(dtKABTL.Rows(KABTL1).Item("RAL")).Trim <> "" Then
                    If iBSStr(dtKABTL.Rows(KABTL1).Item("RAL")).Trim.Substring(0, 1) = "," Then
                        NewKABTLRow("RAL") = "0" & iBSStr(dtKABTL.Rows(KABTL1).Item("RAL")).Trim
                    End If
                    Dim RALSB As New System.Text.StringBuilder
                    RALSB.Append(iBSStr(NewKABTLRow("RAL")).Trim)
                    RALSB.Replace("+,", "+0,")
                    RALSB.Replace("-,", "-0,")
                    RALSB.Replace("*,", "*0,")
                    RALSB.Replace("/,", "/0,")
                    RALSB.Replace(":,", ":0,")
                    RALSB.Replace("(,", "(0,")
                    RALSB.Replace("),", ")0,")
                    NewKABTLRow("RAL") = RALSB.ToString
                End If
                NewKABTLRow("LEI") = iBSDec(dtKABTL.Rows(KABTL1).Item("LEI"))
                NewKABTLRow("KOS") = iBSDec(dtKABTL.Rows(KABTL1).Item("KOS"))
                NewKABTLRow("STD") = iBSDec(dtKABTL.Rows(KABTL1).Item("STD"))
                ' The row is added to the same table that holds the source rows, so the table
                ' mixes unchanged source rows with new target rows. Only the added rows are
                ' pending inserts for the adapter.
                dtKABTL.Rows.Add(NewKABTLRow)
                Try
                    ' Update writes all pending changes of the table, so it runs after each added
                    ' row. A failure is reported and stops copying the remaining rows.
                    daKABTL.Update(dtKABTL)
                Catch ex As Exception
                    Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
                    ' KABTL1 is the index of the row that failed, which equals the number of rows
                    ' already written. A failure on the third row (index 2) reports 2.
                    _AnzTL = KABTL1
                    Exit For
                End Try

            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Finally
                ' This Finally block runs at the end of every loop pass, the first pass included.
                If CMD_TL IsNot Nothing Then
                    CMD_TL.Dispose()
                End If
            End Try
        Next KABTL1

        ' The source cost items are read only after all partial services are copied. If there are
        ' none, the method ends with the target having copied partial services and no cost items.
        Try
            CMD_EKT.Connection = cnnPGMKAIBS
            CMD_EKT.Parameters.Clear()
            CMD_EKT.Connection = cnnPGMKAIBS
            CMD_EKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CMD_EKT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMD_EKT.Parameters.Add("PROJEKT", OdbcType.Char).Value = QProjekt
            CMD_EKT.Parameters.Add("OZ", OdbcType.Char).Value = _qoz
            CMD_EKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = CMD_EKT
            dtKABEKT.Clear()
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then Exit Sub

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
        Finally

        End Try


        ' The upper bound is fixed at entry, as in the partial-service loop, so the rows appended
        ' here are not copied again.
        For KABKEKT1 As Integer = 0 To dtKABEKT.Rows.Count - 1
            Try


                ' TL and NR are taken from the source, so each cost item keeps its partial-service
                ' number in the target. BA and LINR are reset to zero.
                Dim NewKABEKTRow As DataRow = dtKABEKT.NewRow
                NewKABEKTRow("FIRMA") = PR_FIRMA
                NewKABEKTRow("PROJEKT") = ZProjekt
                NewKABEKTRow("OZ") = _zoz
                NewKABEKTRow("TL") = iBSInt(dtKABEKT.Rows(KABKEKT1).Item("TL"))
                NewKABEKTRow("NR") = iBSInt(dtKABEKT.Rows(KABKEKT1).Item("NR"))
                NewKABEKTRow("KA") = iBSStr(dtKABEKT.Rows(KABKEKT1).Item("KA").ToString).Trim
                NewKABEKTRow("KOS") = iBSDec(dtKABEKT.Rows(KABKEKT1).Item("KOS"))
                NewKABEKTRow("STD") = iBSDec(dtKABEKT.Rows(KABKEKT1).Item("STD"))
                NewKABEKTRow("ART") = iBSStr(dtKABEKT.Rows(KABKEKT1).Item("ART").ToString).Trim
                NewKABEKTRow("STAMM") = iBSStr(dtKABEKT.Rows(KABKEKT1).Item("STAMM").ToString).Trim
                NewKABEKTRow("KATALOG") = iBSStr(dtKABEKT.Rows(KABKEKT1).Item("KATALOG").ToString).Trim
                NewKABEKTRow("BA") = 0
                NewKABEKTRow("BEZ") = iBSStr(dtKABEKT.Rows(KABKEKT1).Item("BEZ").ToString).Trim
                NewKABEKTRow("LINR") = 0
                NewKABEKTRow("ME") = iBSStr(dtKABEKT.Rows(KABKEKT1).Item("ME").ToString).Trim
                ' RAF and RAL of cost items get the same leading-zero rules as in the partial
                ' services. For example, "-,75" becomes "-0,75".
                NewKABEKTRow("RAF") = iBSStr(dtKABEKT.Rows(KABKEKT1).Item("RAF").ToString).Trim
                If iBSStr(dtKABEKT.Rows(KABKEKT1).Item("RAF")).Trim <> "" Then
                    If iBSStr(dtKABEKT.Rows(KABKEKT1).Item("RAF")).Trim.Substring(0, 1) = "," Then
                        NewKABEKTRow("RAF") = "0" & iBSStr(dtKABEKT.Rows(KABKEKT1).Item("RAF")).Trim
                    End If
                    Dim RAFSB As New System.Text.StringBuilder
                    RAFSB.Append(iBSStr(NewKABEKTRow("RAF")).Trim)
                    RAFSB.Replace("+,", "+0,")
                    RAFSB.Replace("-,", "-0,")
                    RAFSB.Replace("*,", "*0,")
                    RAFSB.Replace("/,", "/0,")
                    RAFSB.Replace(":,", ":0,")
                    RAFSB.Replace("(,", "(0,")
                    RAFSB.Replace("),", ")0,")
                    NewKABEKTRow("RAF") = RAFSB.ToString
                End If
                NewKABEKTRow("RAL") = iBSStr(dtKABEKT.Rows(KABKEKT1).Item("RAL").ToString).Trim
                If iBSStr(dtKABEKT.Rows(KABKEKT1).Item("RAL")).Trim <> "" Then
                    If iBSStr(dtKABEKT.Rows(KABKEKT1).Item("RAL")).Trim.Substring(0, 1) = "," Then
                        NewKABEKTRow("RAL") = "0" & iBSStr(dtKABEKT.Rows(KABKEKT1).Item("RAL")).Trim
                    End If
                    Dim RALSB As New System.Text.StringBuilder
                    RALSB.Append(iBSStr(NewKABEKTRow("RAL")).Trim)
                    RALSB.Replace("+,", "+0,")
                    RALSB.Replace("-,", "-0,")
                    RALSB.Replace("*,", "*0,")
                    RALSB.Replace("/,", "/0,")
                    RALSB.Replace(":,", ":0,")
                    RALSB.Replace("(,", "(0,")
                    RALSB.Replace("),", ")0,")
                    NewKABEKTRow("RAL") = RALSB.ToString
                End If
                NewKABEKTRow("FAK") = iBSDec(dtKABEKT.Rows(KABKEKT1).Item("FAK"))
                NewKABEKTRow("LEI") = iBSDec(dtKABEKT.Rows(KABKEKT1).Item("LEI"))
                NewKABEKTRow("KOF") = iBSDec(dtKABEKT.Rows(KABKEKT1).Item("KOF"))
                dtKABEKT.Rows.Add(NewKABEKTRow)
                Try
                    ' If the write fails, copying of the remaining cost items stops. Unlike the
                    ' partial-service loop, no message is created and _AnzTL is not changed.
                    daKABEKT.Update(dtKABEKT)
                Catch ex As Exception
                    Exit For
                End Try

            Catch ex As Exception
                Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex)
            Finally
                If CMD_EKT IsNot Nothing Then
                    CMD_EKT.Dispose()
                End If
            End Try
        Next KABKEKT1

    End Sub
#End Region

#Region "Ë...Ë L_HOLE_ZP"
#End Region
#Region "Ë...Ë L_HOLE_ZP"
    ''' <summary>
    ''' Loads the positions of ZProjekt whose KZ_STUFE is false and whose EP_KAL is zero, ordered by
    ''' OZ. It adds display columns to them and binds them to ZPANZ. If no such position exists, it
    ''' shows a message, hides the grid and returns.
    ''' </summary>
    Private Sub L_HOLE_ZP()

        Dim ProSchritt As Integer
        Dim i, y As Integer

        'Anzeigen der Projektpositionen

        Cursor.Current = Cursors.WaitCursor

        '******************************************************************************************
        'Dollargrid aktiv = 1 bzw. Status aktiv ="D"
        DollarStatus = 0            'nur Dollargrid
        '******************************************************************************************

        L_LESE_PR("Z")              'Lesen Projekt

        ' L_LESE_PR("Z") runs before this query. The query uses PR_FIRMA and ZProjekt as they
        ' stand after that call.
        Dim CMD_POS As New OdbcCommand
        CMD_POS.Parameters.Clear()
        CMD_POS.Connection = cnnPGMKAIBS
        CMD_POS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND KZ_STUFE = ? AND EP_KAL = ? ORDER BY OZ"
        CMD_POS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        CMD_POS.Parameters.Add("PROJEKT", OdbcType.Char).Value = ZProjekt
        ' The helper adds the KZ_STUFE parameter with the value false, in the third '?' position.
        MacheCmdParameterBool(CMD_POS, "KZ_STUFE", False)
        CMD_POS.Parameters.Add("EP_KAL", OdbcType.Decimal).Value = 0            'Positionen ohne Preis
        CMD_POS.CommandType = CommandType.Text
        daKABPOS.SelectCommand = CMD_POS
        dtKABPOS = New DataTable
        daKABPOS.Fill(dtKABPOS)
        ' In the ASK text, only the first text line (T0) and the first button (B0, "OK") are
        ' filled; the other slots are set to empty strings. The message says that the target
        ' project has no uncalculated positions.
        If dtKABPOS.Rows.Count = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Zielprojekt enthält keine 'nichtkalkulierten' Positionen!")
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
            PutItemID(ASKText, "BI", "W")   '1.Zeichen Buttonmimik, 3.Zeichen Defaultbutton
            '******************************************************************************************
            'Dollargrid aktiv = -1 bzw. Status aktiv ="D"
            DollarStatus = 0            'nur Dollargrid
            '******************************************************************************************
            ASK()
            '******************************************************************************************
            'Dollargrid aktiv = -1 bzw. Status aktiv ="D"
            ZPANZ.Hide()
            ' DollarStatus is set back to -1 only on this early exit. On the normal path it stays
            ' 0.
            DollarStatus = -1            'nur Dollargrid
            '******************************************************************************************
            Exit Sub
        End If


        'Ändern der OZ in eine protokollierungsfähige Form und Norieren
        L_PB_ANZ("EIN", dtKABPOS.Rows.Count)
        ' The columns are added after Fill, so they start as DBNull in every row and are filled in
        ' the loop below. QDOZ and QUOZ are set to empty strings for every row.
        dtKABPOS.Columns.Add("DROZ", GetType(String))
        dtKABPOS.Columns.Add("LVM_", GetType(String))
        dtKABPOS.Columns.Add("DIM_", GetType(String))
        dtKABPOS.Columns.Add("KURZ", GetType(String))
        dtKABPOS.Columns.Add("QDOZ", GetType(String))
        dtKABPOS.Columns.Add("QUOZ", GetType(String))
        dtKABPOS.Columns.Add("ZIOZ", GetType(String))

        For i = 0 To dtKABPOS.Rows.Count - 1

            ' The row count sets how often the progress bar moves. For example, with 250 rows, i
            ' Mod 50 is zero at i = 50, 100, 150 and 200, giving four steps. Below 50 rows,
            ' ProSchritt is always 0, so the bar steps on every row after the first: 30 rows give
            ' 29 steps.
            If dtKABPOS.Rows.Count < 50 Then
                ProSchritt = 0
            ElseIf dtKABPOS.Rows.Count < 100 Then
                ProSchritt = i Mod 10
            ElseIf dtKABPOS.Rows.Count < 500 Then
                ProSchritt = i Mod 50
            ElseIf dtKABPOS.Rows.Count < 1000 Then
                ProSchritt = i Mod 100
            ElseIf dtKABPOS.Rows.Count < 2000 Then
                ProSchritt = i Mod 200
            ElseIf dtKABPOS.Rows.Count < 3000 Then
                ProSchritt = i Mod 300
            ElseIf dtKABPOS.Rows.Count < 4000 Then
                ProSchritt = i Mod 400
            ElseIf dtKABPOS.Rows.Count < 5000 Then
                ProSchritt = i Mod 500
            Else : ProSchritt = i Mod 1000
            End If

            ' The check i > 0 skips the first row, where every Mod is zero.
            If ProSchritt = 0 And i > 0 Then
                UPB.PerformStep()       ' Pos1 Quoting Step Progress Bar by 1 each time.
                iBS_SetStatusText("Einlesen der Positionen ['" & i & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                Refresh()
            End If

            y = dtKABPOS.Rows.Count
            ' The OZ is passed to KAS113_LSHIFT, which fills a set of shared G_ variables. Of
            ' these, only G_DROZ is used here, as the DROZ column.
            KAS113.KAS113_LSHIFT(CStr(dtKABPOS.Rows(i).Item("OZ")), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
            With dtKABPOS.Rows(i)
                .Item("DROZ") = G_DROZ
                ' ZIOZ keeps the position's OZ as it stands in the database, next to the DROZ
                ' form.
                .Item("ZIOZ") = dtKABPOS.Rows(i).Item("OZ")
                ' Line breaks in the text are replaced by spaces, so KURZ shows on one grid line.
                .Item("KURZ") = iBSStr(dtKABPOS.Rows(i).Item("TEXT")).Trim.Replace(vbCrLf, " ")
                ' The format gives three decimals and group separators of the current culture. For
                ' example, 1234.5 shows as 1,234.500 under an English culture, and 0 shows as
                ' 0.000.
                .Item("LVM_") = iBSDec(dtKABPOS.Rows(i).Item("LV_MENGE")).ToString("###,###,##0.000")
                .Item("DIM_") = iBSStr(dtKABPOS.Rows(i).Item("DIM")).Trim
                .Item("QDOZ") = ""
                .Item("QUOZ") = ""
            End With

        Next i

        ' The grid is bound to the DefaultView. Cell edits in ZPANZ therefore write back into the
        ' dtKABPOS rows.
        ZPANZ.DataSource = dtKABPOS.DefaultView
        iBS_SetStatusText("Fertig")
        Refresh()
        ZPANZ.Focus()
        Cursor.Current = Cursors.Arrow
        ' The progress bar switched on with the row count before the loop is switched off here,
        ' after the cursor is reset.
        L_PB_ANZ("AUS", 0)

    End Sub
#End Region

#Region "ËZPANZ_DoubleClick"
#End Region
#Region "ËZPANZ_DoubleClick"
    ''' <summary>
    ''' Empties QDOZ and QUOZ of the active row. Nothing happens while StartMerker is set or when no
    ''' row is active.
    ''' </summary>
    Private Sub ZPANZ_DoubleClick(sender As Object, e As System.EventArgs) Handles ZPANZ.DoubleClick

        If StartMerker Then Exit Sub
        If ZPANZ.ActiveRow Is Nothing Then Exit Sub
        ZPANZ.ActiveRow.Cells("QDOZ").Value = ""
        ZPANZ.ActiveRow.Cells("QUOZ").Value = ""

    End Sub
#End Region

    Private Sub ZPANZ_ClickCell(sender As Object, e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs) Handles ZPANZ.ClickCell

    End Sub
End Class
