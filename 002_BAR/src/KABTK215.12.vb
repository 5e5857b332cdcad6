' These KABTK215 methods move between items (OZ) of one project, show an item's note and its
' KABPOV values, and save the note and target price back over the ODBC connection cnnPGMKAIBS.
' Every query is filtered by PR_FIRMA and PROJEKT_NR. L_ANZ_OZ_V and L_ANZ_OZ_R find the item
' after or before LEPO and pass its OZ to L_ANZ_OZ. L_ANZ_NO fills NOTIZ for an item, and L_UP_OZ
' writes EP_ZIEL, GP_KAL and TEXT into row 0 of the shared dtKABPOS. Messages are built in ASKText
' with PutItemID and shown by ASK after DollarStatus is set to 0.
Imports GL
Imports BAR.BAR_Global

Imports System.Data.Odbc

Partial Public Class KABTK215
    Inherits CYLARIA.ENTW.iBS.iBSForm

    'Global Definitionen -----------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------

    '============================================================================================
    '================================== Positionssuche ==========================================
    '--------------------------------------------------------------------------------------------
    Private Sub L_ANZ_OZ_V()
        '================================== Positionssuche ==========================================
        Dim CmdSKABPOS As New OdbcCommand
        CmdSKABPOS.Parameters.Clear()

        Try
            CmdSKABPOS.Connection = cnnPGMKAIBS
            ' Only items whose KZ_STUFE is false count. The ascending order makes row 0 the
            ' nearest OZ above LEPO: with OZ 01, 02, 03 and LEPO 02, it picks 03.
            CmdSKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? ORDER BY OZ ASC"
            CmdSKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdSKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CmdSKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
            MacheCmdParameterBool(CmdSKABPOS, "KZ_STUFE", False)
            CmdSKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = CmdSKABPOS
            ' dtKABPOS is replaced by the search result, so the rows it held before are dropped.
            ' L_UP_OZ later writes to row 0 of whatever table is here.
            dtKABPOS = New DataTable
            dtKABPOS.Clear()
            daKABPOS.Fill(dtKABPOS)

            ' With no match, OZAktuell and the display stay as they were, and the user gets a
            ' message with a single OK button.
            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine weitere Position vorhanden")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If
            ' Row 0 is the nearest match because of the ORDER BY, so its OZ becomes the current
            ' item.
            OZAktuell = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
            L_ANZ_OZ(OZAktuell)

        Catch ex As Exception
            ' A failed query is reported as an error, apart from the empty result above.
            Dim errorTrace = New StackTrace()
            ' A failed query or a failure inside L_ANZ_OZ only produces this error report; the
            ' current item stays unchanged.
            Dim fehler As New GL.Fehlermeldung(errorTrace, ex, False, "")
        Finally
            ' Finally also runs on the Exit Sub in the empty-result branch, so the command is
            ' disposed on every path.
            If Not CmdSKABPOS Is Nothing Then
                CmdSKABPOS.Dispose()
                CmdSKABPOS = Nothing
            End If
        End Try
    End Sub

    Private Sub L_ANZ_OZ_R()
        '================================== Positionssuche ==========================================
        Dim CmdSKABPOS As New OdbcCommand
        CmdSKABPOS.Parameters.Clear()

        Try
            CmdSKABPOS.Connection = cnnPGMKAIBS
            ' This mirrors L_ANZ_OZ_V with OZ below LEPO in descending order, so row 0 is the
            ' nearest lower item: with OZ 01, 02, 03 and LEPO 02, it picks 01.
            CmdSKABPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ < ?  AND KZ_STUFE = ? ORDER BY OZ DESC"
            CmdSKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdSKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CmdSKABPOS.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
            MacheCmdParameterBool(CmdSKABPOS, "KZ_STUFE", False)
            CmdSKABPOS.CommandType = CommandType.Text
            daKABPOS.SelectCommand = CmdSKABPOS
            dtKABPOS = New DataTable
            dtKABPOS.Clear()
            daKABPOS.Fill(dtKABPOS)

            If dtKABPOS.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine kleinere Position vorhanden")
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
                PutItemID(ASKText, "BI", "I")
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

            OZAktuell = iBSStr(dtKABPOS.Rows(0).Item("OZ"))
            L_ANZ_OZ(OZAktuell)

        Catch ex As Exception
            Dim errorTrace = New StackTrace()
            Dim fehler As New GL.Fehlermeldung(errorTrace, ex, False, "")
        Finally
            If Not CmdSKABPOS Is Nothing Then
                CmdSKABPOS.Dispose()
                CmdSKABPOS = Nothing
            End If
        End Try
    End Sub
    Private Sub L_ANZ_NO(ByVal _oz As Object)
        ' NOTIZ is cleared first, so it stays empty when the query fails.
        NOTIZ.Value = ""
        '================================== Positionssuche ==========================================
        Dim CmdSKABPON As New OdbcCommand

        Try
            CmdSKABPON.Connection = cnnPGMKAIBS
            CmdSKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CmdSKABPON.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdSKABPON.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CmdSKABPON.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            CmdSKABPON.CommandType = CommandType.Text
            daKABPON.SelectCommand = CmdSKABPON

            ' The builder derives the insert, update and delete commands from this select. True
            ' makes their parameters use column names. L_UP_NO's daKABPON.Update depends on these
            ' commands.
            Dim MyCbKABPON As OdbcCommandBuilder = New OdbcCommandBuilder(daKABPON)
            daKABPON.InsertCommand = MyCbKABPON.GetInsertCommand(True)
            daKABPON.UpdateCommand = MyCbKABPON.GetUpdateCommand(True)
            daKABPON.DeleteCommand = MyCbKABPON.GetDeleteCommand(True)

            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)
            ' When both fields are set, HINWEIS takes precedence over NOTIZ, and the user is also
            ' told that the text applies to the items that follow.
            If dtKABPON.Rows.Count > 0 Then
                If iBSStr(dtKABPON.Rows(0).Item("HINWEIS")).Trim = "" Then
                    NOTIZ.Value = iBSStr(dtKABPON.Rows(0).Item("NOTIZ")).Trim
                Else
                    NOTIZ.Value = iBSStr(dtKABPON.Rows(0).Item("HINWEIS")).Trim
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Diese Position enthält Hinweistexte zu den folgenden Positionen!")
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
                    PutItemID(ASKText, "BI", "I")
                    DollarStatus = 0
                    ASK()
                End If
            Else
                ' With no note row, a row holding only the key fields is added in memory. Nothing
                ' is written to the database here, and L_UP_NO reloads dtKABPON before it inserts
                ' its own row.
                Dim NewRow As DataRow = dtKABPON.NewRow
                NewRow.Item("FIRMA") = PR_FIRMA
                NewRow.Item("PROJEKT") = PROJEKT_NR
                NewRow.Item("OZ") = _oz
                dtKABPON.Rows.Add(NewRow)
            End If

        Catch ex As Exception
            Dim errorTrace = New StackTrace()
            Dim fehler As New GL.Fehlermeldung(errorTrace, ex, False, "")
            ' Exit Sub here still runs the Finally block, so the command is disposed.
            Exit Sub

        Finally
            If Not CmdSKABPON Is Nothing Then
                CmdSKABPON.Dispose()
                CmdSKABPON = Nothing
            End If
        End Try
    End Sub


    '============================ Update Nr im Positions Stamm ==================================
    Public Sub L_UP_NO()
        ' Saves NOTIZ for item LEPO. It inserts a KABPON row when none exists, otherwise it
        ' updates NOTIZ, or HINWEIS when that is set, in the first row. It relies on daKABPON.InsertCommand and UpdateCommand
        ' from an earlier L_ANZ_NO, since none are built here.
        Dim CmdSKABPON As New OdbcCommand
        CmdSKABPON.Parameters.Clear()

        Try
            CmdSKABPON.Connection = cnnPGMKAIBS
            CmdSKABPON.CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CmdSKABPON.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdSKABPON.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            ' The key is LEPO rather than a parameter, so the note is always saved for the current
            ' item.
            CmdSKABPON.Parameters.Add("OZ", OdbcType.Char).Value = LEPO
            CmdSKABPON.CommandType = CommandType.Text
            daKABPON.SelectCommand = CmdSKABPON
            dtKABPON = New DataTable
            daKABPON.Fill(dtKABPON)

        Catch ex As Exception
            Dim errorTrace = New StackTrace()
            Dim fehler As New GL.Fehlermeldung(errorTrace, ex, False, "")
            ' If the read fails, nothing is saved and L_AUF_MIT is not called.
            Exit Sub
        Finally
            If Not CmdSKABPON Is Nothing Then
                CmdSKABPON.Dispose()
                CmdSKABPON = Nothing
            End If
        End Try

        ' A new row always stores the text in NOTIZ, never in HINWEIS.
        If dtKABPON.Rows.Count = 0 Then
            Try
                Dim NewRow As DataRow = dtKABPON.NewRow
                NewRow.Item("FIRMA") = PR_FIRMA
                NewRow.Item("PROJEKT") = PROJEKT_NR
                NewRow.Item("OZ") = LEPO
                NewRow.Item("NOTIZ") = NOTIZ.Value
                ' P01, P02 and U_VERSION are assigned Nothing explicitly, not left at whatever the
                ' new row held.
                NewRow.Item("P01") = Nothing
                NewRow.Item("P02") = Nothing
                NewRow.Item("U_VERSION") = Nothing
                dtKABPON.Rows.Add(NewRow)
                daKABPON.Update(dtKABPON)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Anlegen einer neuen Positionsnotiz!")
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
                ' A failed save shows a warning with code W instead of I. The method then
                ' continues to L_AUF_MIT.
                PutItemID(ASKText, "BI", "W")
                DollarStatus = 0
                ASK()
            Finally
            End Try
        Else
            Try
                ' The same HINWEIS test as in L_ANZ_NO is used here, so the edited text goes back
                ' to the field it was shown from.
                If iBSStr(dtKABPON.Rows(0).Item("HINWEIS")).Trim = "" Then
                    dtKABPON.Rows(0).Item("NOTIZ") = NOTIZ.Value
                Else
                    dtKABPON.Rows(0).Item("HINWEIS") = NOTIZ.Value
                End If
                daKABPON.Update(dtKABPON)
            Catch ex As Exception
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Ändern der Positionsnotiz!")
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
            Finally
            End Try
        End If

        ' This runs after the insert or update path, whether or not the save succeeded.
        L_AUF_MIT()

    End Sub

    '==============================================================================================
    '============================ Update Pos im Positions Stamm ==================================
    Public Sub L_UP_OZ()
        ' The entered value is read before the Try, so the retry below writes that value even
        ' after L_ANZ_OZ has reloaded the item.
        Dim save_ep_ziel As Decimal = iBSDec(EP_ZIEL.Value)
        Try
            ' This fails when dtKABPOS has no row 0, for example after a neighbour search that
            ' found nothing. The Catch then reloads LEPO and retries. A second failure in the
            ' Catch is not handled and goes to the caller.
            dtKABPOS.Rows(0).Item("EP_ZIEL") = iBSDec(EP_ZIEL.Value)
        Catch ex As Exception
            L_ANZ_OZ(LEPO)
            dtKABPOS.Rows(0).Item("EP_ZIEL") = save_ep_ziel
        Finally
        End Try

        Try
            ' NEP items get GP_KAL 0. Otherwise GP_KAL = LV_MENGE times EP_ZIEL, or times EP_KAL
            ' when EP_ZIEL is 0, rounded to 2 places away from zero. Example: EP_ZIEL 0.125 with
            ' LV_MENGE 1 gives 0.13, where banker's rounding would give 0.12. EP_ZIEL 12.345 with
            ' LV_MENGE 10 gives 123.45. Items measured in percent divide it by 100.
            Dim nepbool As Boolean = iBSBool(PART.ActiveRow.Cells("NEP").Value)
            ' The NEP flag comes from PART's active row, not from dtKABPOS. Without an active row,
            ' the resulting exception lands in the Catch below.
            If nepbool Then
                dtKABPOS.Rows(0).Item("GP_KAL") = 0
            Else
                Dim kalmenge As Decimal = iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE"))
                Dim ep_ziel As Decimal = iBSDec(dtKABPOS.Rows(0).Item("EP_ZIEL"))
                Dim ep_kal As Decimal = iBSDec(dtKABPOS.Rows(0).Item("EP_KAL"))

                ' An EP_ZIEL of 0 means there is no target price, so the calculated EP_KAL is used
                ' instead. For example, EP_KAL 4.5 with LV_MENGE 3 gives 13.50 before L_PROZ.
                If ep_ziel = 0 Then
                    dtKABPOS.Rows(0).Item("GP_KAL") = L_PROZ(Math.Round(ep_kal * kalmenge, 2, MidpointRounding.AwayFromZero))
                Else
                    dtKABPOS.Rows(0).Item("GP_KAL") = L_PROZ(Math.Round(ep_ziel * kalmenge, 2, MidpointRounding.AwayFromZero))
                End If
            End If

            ' TEXT is saved in the same Update as the prices, so a failed Update loses both.
            dtKABPOS.Rows(0).Item("TEXT") = iBSStr(OZ_BEZ.Value).Trim
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            ' Every exception in this block gets this same message naming G_DROZ and the row's
            ' POSART. That includes a missing active row and a failure in L_PROZ or in the Update.
            ASKText = ""
            PutItemID(ASKText, "T0", "Bei der Position '" & G_DROZ & "' ist die Positionsart '" & iBSStr(dtKABPOS.Rows(0).Item("POSART")).Trim & "' nicht definiert!")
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

        Finally
        End Try
        ' These three calls run whether the save succeeded or not. They redisplay LEPO with the
        ' values now in the database.
        L_HOLE_PS()
        L_ANZ_OZ(LEPO)
        L_AUF_MIT()

    End Sub

    '============================================================================================
    '================================== Positionssuche ==========================================
    '--------------------------------------------------------------------------------------------
    Private Sub L_ANZ_POV(ByVal _oz As Object)
        'Rasterdatum zurücksetzen und abschalten!
        PVANZ.DataSource = Nothing
        ' The grid's DataSource and value lists are cleared first, so an empty result or an error
        ' leaves no values from the previous item.
        PVANZ.DisplayLayout.ValueLists.Clear()
        '========================= Erstellen eines Datenkatalogs für das Raster =======================
        Dim dt As DataTable
        dt = New DataTable

        ' All three display columns are strings, so the grid shows WERT exactly as formatted
        ' below.
        dt.Columns.Add("VNR", GetType(String))
        dt.Columns.Add("VWE", GetType(String))
        dt.Columns.Add("BEZ", GetType(String))

        Dim CmdSKABPOV As New OdbcCommand
        Try

            CmdSKABPOV.Connection = cnnPGMKAIBS
            CmdSKABPOV.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            CmdSKABPOV.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdSKABPOV.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            CmdSKABPOV.Parameters.Add("OZ", OdbcType.Char).Value = _oz
            CmdSKABPOV.CommandType = CommandType.Text
            daKABPOV.SelectCommand = CmdSKABPOV
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)

            'wenn kein Datensatz vorhanden, dann Raster verstecken!
            If dtKABPOV.Rows.Count = 0 Then
                ' With no KABPOV rows, the grid is hidden and its DataSource stays Nothing.
                PVANZ.Hide()
                Exit Sub
            End If
            '=========== Übernahme in das Raster
            PVANZ.Show()
            ' The grid is sized to fill SPLITTER_VL2 each time it is shown.
            PVANZ.Height = SPLITTER_VL2.Height
            PVANZ.Width = SPLITTER_VL2.Width
            'häufigkeit!
            Dim iii As Integer
            For iii = 0 To dtKABPOV.Rows.Count - 1
                Dim NewRow As DataRow = dt.NewRow
                NewRow.Item("VNR") = iBSStr(dtKABPOV.Rows(iii).Item("NUMMER")).Trim
                ' The format keeps at least one digit before the separator and exactly three after
                ' it, with the current culture's decimal separator. For example, 0.25 becomes
                ' 0.250 and 1234.5678 becomes 1234.568.
                NewRow.Item("VWE") = iBSDec(dtKABPOV.Rows(iii).Item("WERT")).ToString("########0.000")
                NewRow.Item("BEZ") = iBSStr(dtKABPOV.Rows(iii).Item("BEZ")).Trim
                dt.Rows.Add(NewRow)
            Next iii
        Catch ex As Exception
            Dim errorTrace = New StackTrace()
            Dim fehler As New GL.Fehlermeldung(errorTrace, ex, False, "")
            Exit Sub
        Finally
            If Not CmdSKABPOV Is Nothing Then
                CmdSKABPOV.Dispose()
                CmdSKABPOV = Nothing
            End If
        End Try
        ' The table is bound only after every row has been copied. The Exit Sub paths above leave
        ' the grid without a DataSource.
        PVANZ.DataSource = dt
    End Sub

End Class
