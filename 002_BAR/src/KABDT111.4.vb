' Saves edited data from this form back to the database through ODBC, using the form's shared
' connection cnnPGMKAIBS, the form-level data adapters and tables, and the company and project
' values in BAR_Global. L_MACHE_TL stores an amount as a KABTL row and a matching KABEKT row, both
' marked with number 99. It calls L_LOE_TL first so that saving again replaces that pair instead
' of adding another. L_MACHE_GP updates or inserts the EP price in KABGOZ. L_SPEICHERN_PR writes
' project descriptions into KABPRO and asks for confirmation on order projects, and L_SPEICHERN_VB
' appends grid text to a KABPOS position's RTF long text.
Partial Friend Class KABDT111
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "DataAdapter & DataTable Deklarationen"

#End Region


#Region "SPEICHERN"
    ''' <summary>
    ''' An amount of zero writes nothing and also leaves any existing 99 rows for this OZ untouched,
    ''' because the exit comes before the delete.
    ''' </summary>
    Private Sub L_MACHE_TL(_oz As String, _ep As Decimal)
        'TL machen
        If _ep = 0 Then Exit Sub
        ' L_LOE_TL swallows its own errors, so the inserts below still run if a delete fails.
        L_LOE_TL(_oz)
        '----------------------------------
        'KABTL
        '----------------------------------
        Try
            Dim DTNeueZeile As DataRow
            DTNeueZeile = dtKABTL.NewRow
            DTNeueZeile("FIRMA") = BAR_Global.PR_FIRMA
            DTNeueZeile("PROJEKT") = BAR_Global.PROJEKT_NR
            DTNeueZeile("OZ") = _oz
            ' 99 is the key L_LOE_TL deletes on, so these values must stay in step with it.
            DTNeueZeile("NR") = 99
            DTNeueZeile("BEZ") = UE_TEXT.Value
            DTNeueZeile("KOS") = _ep
            DTNeueZeile("STD") = 0
            DTNeueZeile("FAK") = 1
            DTNeueZeile("LEI") = 1
            dtKABTL.Rows.Add(DTNeueZeile)
            ' Update sends the added row as an insert, which needs daKABTL to have an insert
            ' command; if it throws, the catch reports the error.
            daKABTL.Update(dtKABTL)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
            ' Leaving here when the KABTL insert fails means no KABEKT row is written without its
            ' KABTL partner.
            Exit Sub
        End Try
        '----------------------------------
        'KABEKT
        '----------------------------------
        Try
            Dim DTNeueZeile As DataRow
            DTNeueZeile = dtKABEKT.NewRow
            DTNeueZeile("FIRMA") = BAR_Global.PR_FIRMA
            DTNeueZeile("PROJEKT") = BAR_Global.PROJEKT_NR
            DTNeueZeile("OZ") = _oz
            ' TL = 99 ties this row to the KABTL row with NR 99 for the same OZ, and it is written
            ' as line NR 1.
            DTNeueZeile("TL") = 99
            DTNeueZeile("NR") = 1
            DTNeueZeile("BEZ") = UE_TEXT.Value
            ' CB_TL picks the source of KA: DD_KN when checked, DD_KA otherwise.
            If CB_TL.Checked = True Then
                DTNeueZeile("KA") = DD_KN.Value
            Else
                DTNeueZeile("KA") = DD_KA.Value
            End If

            DTNeueZeile("KOS") = _ep
            DTNeueZeile("STD") = 0
            DTNeueZeile("FAK") = 1
            DTNeueZeile("LEI") = 1
            DTNeueZeile("KOF") = 1
            dtKABEKT.Rows.Add(DTNeueZeile)
            daKABEKT.Update(dtKABEKT)
        Catch ex As Exception
            ' If this insert fails, the KABTL row already written stays in the database and the
            ' error is only reported.
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Looks up the KABGOZ row for company, project, trade, OZ and Bieternummer and sets its EP, or
    ''' inserts a new row when none matches; an empty OZ does nothing.
    ''' </summary>
    Private Sub L_MACHE_GP(_oz As String, _ep As Decimal)
        'Einzelpreis an GP-Position
        If _oz = "" Then Exit Sub
        ' The trade code is the text of DD_GEW before its first space, trimmed, e.g. "300 Rohbau"
        ' gives "300".
        Dim GEW() As String = DD_GEW.Text.Split(" "c)
        GEW(0) = GL.GLModule.iBSStr(GEW(0)).Trim
        Dim CMD As New Odbc.OdbcCommand
        CMD.Parameters.Clear()

        Try
            CMD.Connection = cnnPGMKAIBS
            CMD.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ? AND GEWERK = ? AND OZ = ? AND SUB = ?"
            CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            CMD.Parameters.Add("GEWERK", Odbc.OdbcType.Char).Value = GEW(0)
            CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            CMD.Parameters.Add("SUB", Odbc.OdbcType.Int).Value = Bieternummer
            CMD.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = CMD
            dtKABGOZ.Clear()

            ' A new table is filled so it takes the schema of this query, and the insert below
            ' reuses that schema.
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)

            ' Only the first match is updated, and the Exit Sub skips the insert whether or not
            ' that update succeeded.
            If dtKABGOZ.Rows.Count > 0 Then
                Try
                    dtKABGOZ.Rows(0).Item("EP") = _ep
                    daKABGOZ.Update(dtKABGOZ)
                Catch ex As Exception
                    Dim _FM As New GL.Fehlermeldung(New StackTrace, ex)
                    If Not CMD Is Nothing Then
                        CMD.Dispose()
                    End If
                End Try
                Exit Sub
            End If

        Catch ex As Exception
        Finally
            If Not CMD Is Nothing Then
                CMD.Dispose()
            End If
        End Try
        ' Reached when no row matched or the select failed.
        Try
            Dim DTNeueZeile As DataRow
            DTNeueZeile = dtKABGOZ.NewRow
            DTNeueZeile("FIRMA") = BAR_Global.PR_FIRMA
            DTNeueZeile("PROJEKT") = BAR_Global.PROJEKT_NR
            DTNeueZeile("GEWERK") = GEW(0)
            DTNeueZeile("OZ") = _oz
            DTNeueZeile("EP") = _ep
            DTNeueZeile("SUB") = Bieternummer
            dtKABGOZ.Rows.Add(DTNeueZeile)
            daKABGOZ.Update(dtKABGOZ)
        Catch ex As Exception
            Dim _FM As New GL.Fehlermeldung(New StackTrace, ex)
        End Try


    End Sub
    ''' <summary>
    ''' Runs two independent deletes for the OZ: KABEKT rows with TL 99, then KABTL rows with NR 99.
    ''' Errors are ignored, and deleting zero rows is not treated as an error.
    ''' </summary>
    Private Sub L_LOE_TL(_oz As String)

        Dim cmd_lt2 As New Odbc.OdbcCommand
        Try
            cmd_lt2.Connection = cnnPGMKAIBS

            cmd_lt2.Parameters.Clear()
            cmd_lt2.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ?"
            cmd_lt2.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd_lt2.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd_lt2.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmd_lt2.Parameters.Add("TL", Odbc.OdbcType.Int).Value = 99
            cmd_lt2.CommandType = CommandType.Text
            If cmd_lt2.ExecuteNonQuery = 0 Then
            End If
        Catch ex As Exception
        Finally
            If Not cmd_lt2 Is Nothing Then
                cmd_lt2.Dispose()
            End If
        End Try


        Dim cmd_lt As New Odbc.OdbcCommand
        Try
            cmd_lt.Connection = cnnPGMKAIBS

            cmd_lt.Parameters.Clear()
            cmd_lt.CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
            cmd_lt.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
            cmd_lt.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_NR
            cmd_lt.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _oz
            cmd_lt.Parameters.Add("NR", Odbc.OdbcType.Int).Value = 99
            cmd_lt.CommandType = CommandType.Text
            If cmd_lt.ExecuteNonQuery = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
        Finally
            If Not cmd_lt Is Nothing Then
                cmd_lt.Dispose()

            End If
        End Try

    End Sub
    ''' <summary>
    ''' Puts the LT cell text into KUBEZ1, KUBEZ2 or KUBEZ3 of the first KABPRO row, chosen by
    ''' SATZ_ART, then saves. For any other SATZ_ART no column is set, but the prompt and the save
    ''' still run.
    ''' </summary>
    Private Sub L_SPEICHERN_PR(_ur As Infragistics.Win.UltraWinGrid.UltraGridRow)
        iBS_SetStatusText("Speichern der Projektdaten...")
        Me.Refresh()

        Dim _LTText As String = GL.GLModule.iBSStr(_ur.Cells("LT").Value).Trim
        Dim _Len As Integer = _LTText.Length
        ' Texts over 50 characters are cut to their first 49 and trimmed, e.g. a 60-character text
        ' becomes at most 49.
        If _Len > 50 Then
            _LTText = GL.GLModule.iBSStr(_LTText.Substring(0, 49)).Trim
        End If
        Try
            If SATZ_ART = "01" Then
                dtKABPRO.Rows(0).Item("KUBEZ1") = _LTText
            ElseIf SATZ_ART = "02" Then
                dtKABPRO.Rows(0).Item("KUBEZ2") = _LTText
            ElseIf SATZ_ART = "03" Then
                dtKABPRO.Rows(0).Item("KUBEZ3") = _LTText
            End If

            Try 'KUBEZ1 ggf. auffüllen
                ' Moves KUBEZ2 up when KUBEZ1 is empty, e.g. SATZ_ART "02" on a project with no
                ' descriptions ends with the text in KUBEZ1 and an empty KUBEZ2.
                If GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim = "" And GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim <> "" Then
                    dtKABPRO.Rows(0).Item("KUBEZ1") = dtKABPRO.Rows(0).Item("KUBEZ2")
                    dtKABPRO.Rows(0).Item("KUBEZ2") = ""
                End If
            Catch ex As Exception

            End Try

            ' For order projects, the prompt is built in BAR_Global.ASKText from text lines T0 to
            ' T5, buttons B0 to B5 and BI, then shown by BAR_Subs.ASK.
            If IstAuftrag Then
                BAR_Global.ASKText = ""
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T0", "Das Projekt ist als 'Auftrag' definiert!")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T1", "Sollen die bereits vorhandenen Projektbezeichnungen dieses Projektes überschrieben werden?")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T4", "Aktuell: " & GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim & "...")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "T5", "")

                GL.UFModule.PutItemID(BAR_Global.ASKText, "B0", "Nein")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B1", "OK")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B2", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B3", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B4", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "B5", "")
                GL.UFModule.PutItemID(BAR_Global.ASKText, "BI", "!")

                BAR_Subs.ASK()

                ' This exit skips the Update, but the new values stay in dtKABPRO, so any later
                ' Update on that table would write them.
                If BAR_Global.DollarStatus = 1 Then Exit Sub
            End If

            daKABPRO.Update(dtKABPRO)
        Catch ex As Exception
            Dim FM As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only when CB_VB is checked. It appends the row's LT text to the long text of the KABPOS
    ''' position ozneu in BAR_Global.PROJEKT_AKT and creates the position if it is missing.
    ''' </summary>
    Private Sub L_SPEICHERN_VB(_ur As Infragistics.Win.UltraWinGrid.UltraGridRow)
        If CB_VB.Checked = False Then Exit Sub

        Dim _IX As String = GL.GLModule.iBSStr(_ur.Cells("IX").Value)
        ' IX is cut to 3 characters and set to "1" when empty, then passed with ozneu to
        ' KAS113_RSHIFT before ozneu is used as the key.
        If _IX.Length > 3 Then _IX = _IX.Substring(0, 3)
        If _IX = "" Then _IX = "1"

        KAS113.KAS113_RSHIFT(ozneu, "", "", "", "", "", "", "", _IX)

        Dim CMD As New Odbc.OdbcCommand

        Try
            CMD.Parameters.Clear()
            Try
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
                CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                CMD.CommandType = CommandType.Text
                daKABPOS.SelectCommand = CMD
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)
                ' A missing position is initialised by KAS113_INIPOS, inserted and read back, so
                ' the edits below apply to the stored row.
                If dtKABPOS.Rows.Count = 0 Then
                    Dim DTNeueZeile As DataRow
                    DTNeueZeile = dtKABPOS.NewRow
                    KAS113.KAS113_INIPOS(DTNeueZeile)
                    DTNeueZeile("FIRMA") = BAR_Global.PR_FIRMA
                    DTNeueZeile("PROJEKT") = BAR_Global.PROJEKT_AKT
                    DTNeueZeile("OZ") = ozneu
                    dtKABPOS.Rows.Add(DTNeueZeile)
                    daKABPOS.Update(dtKABPOS)
                    CMD.Parameters.Clear()
                    CMD.Connection = cnnPGMKAIBS
                    CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                    CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = BAR_Global.PROJEKT_AKT
                    CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = ozneu
                    CMD.CommandType = CommandType.Text
                    daKABPOS.SelectCommand = CMD
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)
                    ' Clearing the box starts a new position's text empty; for an existing
                    ' position, the current box content is kept and appended to.
                    RTB_VB.Clear()
                End If
            Catch ex As Exception
                Dim _FM As New GL.Fehlermeldung(New StackTrace, ex)
                CMD.Dispose()
                ' A failed read or insert leaves before any text is written.
                Exit Sub
            Finally

            End Try
        Catch ex As Exception
        End Try

        Try 'Kurztext auf Leistungstext...
            ' KT is copied into TEXT only when TEXT is empty, cut to its first 254 characters when
            ' longer than 255; errors here are ignored so the long text is still saved.
            If GL.GLModule.iBSStr(dtKABPOS.Rows(0).Item("TEXT")).Trim = "" Then
                Dim _KTText As String = CType(_ur.Cells("KT").Value, String)
                If _KTText.Length > 255 Then _KTText = _KTText.Substring(0, 254)
                If _KTText <> "" Then
                    dtKABPOS.Rows(0).Item("TEXT") = _KTText
                End If
            End If
        Catch ex As Exception

        End Try

        ' LT is appended to RTB_VB, after a carriage return when the box already has text, so the
        ' text builds up across calls until the box is cleared.
        If RTB_VB.Text = "" Then
            RTB_VB.Text &= GL.GLModule.iBSStr(_ur.Cells("LT").Value).Trim
        Else
            RTB_VB.Text &= vbCr & GL.GLModule.iBSStr(_ur.Cells("LT").Value).Trim
        End If
        ' RTF_LANG receives the RTF of the whole box, not just the line just added.
        dtKABPOS.Rows(0).Item("RTF_LANG") = RTB_VB.Rtf
        Try
            daKABPOS.Update(dtKABPOS)
        Catch ex As Exception
            Dim _FM As New GL.Fehlermeldung(New StackTrace, ex)
        End Try
        CMD.Dispose()

    End Sub
#End Region

End Class
