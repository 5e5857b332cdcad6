' Stores and copies position data in ODBC tables on the connection cnnPGMKAIBS, keyed by firm
' (PR_FIRMA), project and position number OZ. OKABPOS_WRITE cuts the part of H_LANG's text past
' its first 7422 characters into linked segment rows for position LEPO. L_SPEICHERN_NO inserts or
' updates the note row of a position. L_KABTL, L_KABEKT and L_KABPOV copy the rows of a source
' project and position to a target position, and the first two delete the target's rows first. The
' methods share the form-level adapters and tables, each Fill replacing the table it loads, and
' report failures through GL.Fehlermeldung or the ASK dialog built from ASKText, PutItemID and
' DollarStatus.
Imports GL

Partial Class KABPO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "odbcdaOKABPOS"
#End Region
#Region "odbcdaKABPON"
#End Region
#Region "odbcdaKABTL"
#End Region
#Region "odbcdaKABTLk"
#End Region
#Region "odbcdaKABEKT"
#End Region
#Region "odbcdaKABPOV"
#End Region

    ''' <summary>
    ''' Adds one OKABPOS row per segment of H_LANG's text for position LEPO and saves them all in
    ''' one Update. It returns True with _segment set to the last segment number written, or False
    ''' when the user cancels or the save fails. Each segment but the last ends with the next
    ''' segment number and Chr(0), linking it to the row that follows, starting from "0001".
    ''' </summary>
    Public Function OKABPOS_WRITE(ByRef _segment As String) As Boolean
        Dim PMYTITEL = "OKABPOS - Aktuelle Ordnungszahl:"
        ' Yes, No and Cancel, with No as the default button; Yes breaks into the debugger and then
        ' carries on, Cancel ends the method with False, and No carries on.
        Dim PMYSTYLE As Microsoft.VisualBasic.MsgBoxStyle = MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2
        Dim PMYREPLY As MsgBoxResult
        ' Each segment takes 8139 characters, starting at character 7423, the first one that LANG
        ' does not keep (it keeps 7422 characters and the segment number). Mid is 1-based.
        Dim PHAuswahlL As Integer = 8139
        Dim pAnfangL As Integer = 7423
        Dim pPositionL As Integer = H_LANG.Text.Length
        Dim pBlockPozL As Integer = H_LANG.Text.Length
        Dim pSatzL As Integer = 0
        Dim idx As Integer
        Dim cSegSave As String = ""

        ' An empty position number only prompts; choosing No writes the rows with an empty OZ.
        If LEPO = Nothing Or LEPO = "" Then
            PMYREPLY = MsgBox("OZ_aktuell:" & LEPO & " J=Stop" & Chr(13) & Chr(10), PMYSTYLE, PMYTITEL)
            If PMYREPLY = MsgBoxResult.Yes Then Stop
            If PMYREPLY = MsgBoxResult.Cancel Then
                OKABPOS_WRITE = False
                Exit Function
            End If
        End If

        pSatzL += 1
        idx = 0
        pPositionL = pAnfangL

        ' pBlockPozL starts at the text length and the last segment sets it to 0. An empty text
        ' writes no row, yet still saves and returns True with _segment empty. A text of at most
        ' 7422 characters gives one row whose DATA is empty, because Mid past the end returns an
        ' empty string.
        Do While pBlockPozL > 0
            Dim DRN As DataRow

            DRN = dtOKABPOS.NewRow
            DRN.Item("FIRMA") = PR_FIRMA
            DRN.Item("PROJEKT") = PROJEKT_NR
            DRN.Item("OZ") = LEPO
            idx += 1

            ' idx counts from 1 and is padded to four digits, so segment 1 is "0001"; from 10000
            ' on the format gives five digits.
            _segment = String.Format("{0,4:d4}", idx)
            cSegSave = _segment
            DRN.Item("SEGM") = _segment

            ' _segment now holds the following number, used as the link appended to a full
            ' segment.
            _segment = String.Format("{0,4:d4}", idx + 1)

            ' For a text of 20000 characters, segment 1 starts at 7423 and segment 2 starts at
            ' 7423 + 8139 = 15562.
            pPositionL = pAnfangL + (PHAuswahlL * (idx - 1))
            ' This is the last segment when another full block would pass the text length. The
            ' last segment carries no link and sets pBlockPozL to 0 to end the loop. In the 20000
            ' example, segment 2 gets the rest of the text from 15562, 4439 characters.
            If pPositionL + PHAuswahlL > pBlockPozL Then
                DRN.Item("DATA") = Mid(H_LANG.Text, pPositionL)
                pBlockPozL = 0
            Else
                ' A full segment is 8139 characters of text plus the four-digit link and Chr(0),
                ' 8144 characters in all. For a text of exactly 15562 characters, 7423 + 8139 does
                ' not pass the length, so segment 1 is full and linked and segment 2 holds only
                ' the last character.
                DRN.Item("DATA") = Mid(H_LANG.Text, pPositionL, PHAuswahlL) & _segment & Chr(0)
            End If

            Try
                dtOKABPOS.Rows.Add(DRN)
            Catch ex As Exception
                ' The message shows _segment, which here is already the number after the failing
                ' row's. No and Yes skip that row and go on with the next segment; on the last
                ' segment the loop ends anyway, because pBlockPozL is already 0.
                PMYREPLY = MsgBox("OZ_aktuell:" & LEPO & " Segment:" & _segment & " J=Stop" & Chr(13) & Chr(10) &
                               ex.Message, PMYSTYLE, PMYTITEL)
                If PMYREPLY = MsgBoxResult.Yes Then Debugger.Break()
                If PMYREPLY = MsgBoxResult.Cancel Then
                    OKABPOS_WRITE = False
                    Exit Function
                End If
            End Try

        Loop

        Try
            ' All rows added by the loop are inserted here. On failure the error goes to
            ' Fehlermeldung and the function returns its default False, leaving _segment one past
            ' the last segment.
            daOKABPOS.Update(dtOKABPOS)
        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Function
        End Try
        ' Puts _segment back to the last written number, since the loop left it one ahead.
        _segment = cSegSave
        OKABPOS_WRITE = True
    End Function

    ''' <summary>
    ''' Saves the NOTIZ field as the note of a position in KABPON, keyed by PR_FIRMA, PROJEKT_NR and
    ''' _qoz as it stands after the KAS113.KAS113_RSHIFT call. It inserts a row when none matches
    ''' and otherwise updates the first match.
    ''' </summary>
    Public Sub L_SPEICHERN_NO()
        Dim _qoz, _qpr As String
        Dim jj As String = ""
        _qoz = "" : _qpr = ""
        ' _qoz and _qpr start empty and go to KAS113_RSHIFT together with the five H_ST values,
        ' H_POS and H_IND; only _qoz is used afterwards.
        KAS113.KAS113_RSHIFT(_qoz, _qpr, H_ST5.Value, H_ST4.Value, H_ST3.Value, H_ST2.Value, H_ST1.Value, H_POS.Value, H_IND.Value)
        Dim DBComm = New Odbc.OdbcCommand
        Try
            With DBComm
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPON WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _qoz
                .CommandType = CommandType.Text
                daKABPON.SelectCommand = DBComm
                ' A new table on every call, so the row count below reflects only this select.
                dtKABPON = New DataTable
                daKABPON.Fill(dtKABPON)

                ' No match means a new row carrying NOTIZ from the form, with P01, P02 and
                ' U_VERSION given Nothing.
                If dtKABPON.Rows.Count = 0 Then
                    Dim DRN As DataRow
                    ' Insert and update errors are reported through Fehlermeldung, as is a
                    ' failing Fill.
                    Try
                        DRN = dtKABPON.NewRow

                        DRN.Item("FIRMA") = PR_FIRMA
                        DRN.Item("PROJEKT") = PROJEKT_NR
                        DRN.Item("OZ") = _qoz
                        DRN.Item("NOTIZ") = NOTIZ.Value
                        DRN.Item("P01") = Nothing
                        DRN.Item("P02") = Nothing

                        DRN.Item("U_VERSION") = Nothing

                        dtKABPON.Rows.Add(DRN)
                        daKABPON.Update(dtKABPON)

                    Catch ex As Exception
                        Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, jj)
                    Finally
                    End Try
                Else
                    Try
                        ' When several rows match, only the first one gets the note.
                        dtKABPON.Rows(0).Item("NOTIZ") = NOTIZ.Value
                        daKABPON.Update(dtKABPON)

                    Catch ex As Exception
                        Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, jj)
                    Finally
                    End Try
                End If
            End With

        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, jj)
            Exit Sub
        Finally
            ' Runs on every path, including the error exit above.
            If Not DBComm Is Nothing Then
                DBComm.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the KABTL rows of target position _zoz in PROJEKT_NR with copies of the rows of
    ''' position _qoz in project _qpr. If the target already holds rows with NR above 0, the user is
    ''' asked first. The copies are written under zprojekt and _zoz.
    ''' </summary>
    Private Sub L_KABTL(_zoz As String, _qpr As String, _qoz As String)


        ' Both position numbers are required; an empty one ends the method before any database
        ' access.
        If _zoz = "" Or _qoz = "" Then Exit Sub

        Dim cmdLoop As New Odbc.OdbcCommand

        Try
            cmdLoop.Parameters.Clear()
            cmdLoop.Connection = cnnPGMKAIBS
            ' Checks the target in the current project PROJEKT_NR, not in the source project _qpr.
            cmdLoop.CommandText = "SELECT OZ FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR > ?"
            cmdLoop.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdLoop.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdLoop.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _zoz
            cmdLoop.Parameters.Add("NR", Odbc.OdbcType.Int).Value = 0
            cmdLoop.CommandType = CommandType.Text
            daKABTLk.SelectCommand = cmdLoop
            dtKABTLk = New DataTable
            daKABTLk.Fill(dtKABTLk)
            ' The dialog names the number of rows to be deleted and both positions; B0 and B1
            ' carry the Abbruch and OK labels.
            If dtKABTLk.Rows.Count > 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kopieren aus dem Referenzprojekt '" & _qpr & "' ist aktiviert!")
                PutItemID(ASKText, "T1", "(In der Zielposition werden die vorhandenen '" & dtKABTLk.Rows.Count & "' Teilleistungen gelöscht!)")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "Zielposition:" & _zoz)
                PutItemID(ASKText, "T4", "Quellposition: " & _qoz)
                PutItemID(ASKText, "T5", "")
                PutItemID(ASKText, "B0", "Abbruch")
                PutItemID(ASKText, "B1", "OK")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                PutItemID(ASKText, "BI", "?")
                DollarStatus = 0
                ASK()
                ' A DollarStatus of 1 after ASK ends the method with nothing deleted or copied.
                If DollarStatus = 1 Then Exit Sub
            End If


        Catch ex As Exception
        Finally
            ' An exception in the check above is caught without a report, and the delete and copy
            ' still run.
            If Not cmdLoop Is Nothing Then
                cmdLoop.Dispose()
            End If
        End Try

        ' One command serves the delete and then the source select.
        Dim cmdKABTL As New Odbc.OdbcCommand
        cmdKABTL.Connection = cnnPGMKAIBS
        Try

            cmdKABTL.Parameters.Clear()
            ' Removes every row of the target position, including rows with NR <= 0 that were not
            ' counted. A failing delete is reported and the copy does not run.
            cmdKABTL.CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _zoz
            cmdKABTL.CommandType = CommandType.Text
            cmdKABTL.ExecuteNonQuery()


        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            cmdKABTL.Dispose()
            Exit Sub
        Finally

        End Try

        Try

            cmdKABTL.Parameters.Clear()
            cmdKABTL.Connection = cnnPGMKAIBS

            ' The source rows come from project _qpr, while the delete used PROJEKT_NR.
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _qpr
            cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _qoz
            cmdKABTL.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdKABTL
            ' dtKABTL must already exist here, since Clear is called on it before it is replaced.
            ' A failure here is reported and ends the method.
            dtKABTL.Clear()
            dtKABTL = New DataTable
            daKABTL.Fill(dtKABTL)
            ' The target was already emptied above, so a source with no rows leaves the target
            ' position without any KABTL rows.
            If dtKABTL.Rows.Count = 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdKABTL Is Nothing Then
                cmdKABTL.Dispose()
            End If
        End Try

        ' The upper bound is taken before rows are added, so the loop walks only the source rows
        ' and never copies its own copies. For 3 source rows, i runs 0 to 2 while the table grows
        ' to 6 rows.
        Dim Ios As Integer = dtKABTL.Rows.Count - 1
        For i = 0 To Ios
            Dim rowREF As DataRow
            rowREF = dtKABTL.Rows(i)
            With rowREF
                Dim rowNEU As DataRow
                rowNEU = dtKABTL.NewRow
                ' Every column is copied by name, NR included; only PROJEKT and OZ are overwritten
                ' afterwards.
                For Each col As DataColumn In dtKABTL.Columns
                    rowNEU(col.ColumnName) = rowREF(col.ColumnName)
                Next
                Try
                    ' The target project comes from zprojekt here, while the delete used
                    ' PROJEKT_NR, so both must name the same project for the copies to take the
                    ' place of the deleted rows.
                    rowNEU("PROJEKT") = zprojekt
                    rowNEU("OZ") = _zoz
                    ' Filled source rows are unchanged, and copies saved by an earlier Update are
                    ' accepted, so each Update inserts only the row just added.
                    dtKABTL.Rows.Add(rowNEU)
                    Try
                        ' The save runs after each row. If a save fails, the error is reported and
                        ' the method exits, and rows saved before it stay in the table.
                        daKABTL.Update(dtKABTL)
                    Catch ex As Exception
                        Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                Catch ex As Exception
                    ' Reached when filling in or adding the new row fails; a dialog with a single
                    ' OK button reports it and the copy stops.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Speichern der Teilleistungen [KABTL]!")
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
                Finally

                End Try
            End With
        Next

    End Sub

    ''' <summary>
    ''' Replaces the KABEKT rows of target position _zoz in PROJEKT_NR with copies of the rows of
    ''' position _qoz in project _qpr. It works like L_KABTL but asks nothing, so the delete runs as
    ''' soon as both position numbers are given.
    ''' </summary>
    Private Sub L_KABEKT(_zoz As String, _qpr As String, _qoz As String)

        If _zoz = "" Or _qoz = "" Then Exit Sub

        Dim cmdq As New Odbc.OdbcCommand
        Try
            With cmdq
                .Connection = cnnPGMKAIBS
                .Parameters.Clear()
                ' A failing delete is reported, the command is disposed and the method ends before
                ' any copy.
                .CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _zoz
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
            End With
        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            cmdq.Dispose()
            Exit Sub
        Finally
        End Try

        Try
            cmdq.Parameters.Clear()
            cmdq.Connection = cnnPGMKAIBS
            ' This select runs after the delete, so an empty source leaves the target without
            ' KABEKT rows. A failing Fill is reported and ends the method.
            cmdq.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdq.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdq.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _qpr
            cmdq.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _qoz
            cmdq.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdq
            ' dtKABEKT must exist before this call, because Clear is called on it.
            dtKABEKT.Clear()
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdq Is Nothing Then
                cmdq.Dispose()
            End If
        End Try

        ' The bound is taken before rows are added, so only the source rows are walked; each copy
        ' gets PROJEKT zprojekt and OZ _zoz.
        Dim Ios As Integer = dtKABEKT.Rows.Count - 1
        For i = 0 To Ios
            Dim rowREF As DataRow
            rowREF = dtKABEKT.Rows(i)
            With rowREF
                Dim rowNEU As DataRow
                rowNEU = dtKABEKT.NewRow
                For Each col As DataColumn In dtKABEKT.Columns
                    rowNEU(col.ColumnName) = rowREF(col.ColumnName)
                Next
                Try
                    rowNEU("PROJEKT") = zprojekt
                    rowNEU("OZ") = _zoz
                    dtKABEKT.Rows.Add(rowNEU)
                    Try
                        ' Each call inserts just the newest copy. A failure is reported and ends
                        ' the copy, and copies saved earlier stay stored.
                        daKABEKT.Update(dtKABEKT)
                    Catch ex As Exception
                        Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                Catch ex As Exception
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Speichern der EKT's [KABEKT]!")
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
                Finally

                End Try
            End With
        Next

    End Sub

    ''' <summary>
    ''' Copies the KABPOV rows of position _qoz in project _qpr to position _zoz in project
    ''' zprojekt. Unlike L_KABTL and L_KABEKT, it neither checks the position numbers for empty
    ''' values nor deletes existing target rows, so the copies are added next to any rows already
    ''' there.
    ''' </summary>
    Private Sub L_KABPOV(_zoz As String, _qpr As String, _qoz As String)

        Dim cmdq As New Odbc.OdbcCommand
        Try

            cmdq.Parameters.Clear()
            cmdq.Connection = cnnPGMKAIBS
            cmdq.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdq.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdq.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _qpr
            cmdq.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _qoz
            cmdq.CommandType = CommandType.Text
            daKABPOV.SelectCommand = cmdq
            ' dtKABPOV must already exist here, because Clear is called on it before it is
            ' replaced.
            dtKABPOV.Clear()
            dtKABPOV = New DataTable
            daKABPOV.Fill(dtKABPOV)
            ' No source rows means nothing is copied; a failing Fill is reported and ends the
            ' method.
            If dtKABPOV.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            If Not cmdq Is Nothing Then
                cmdq.Dispose()
            End If
        End Try

        ' For 2 source rows, i runs 0 to 1 while the table grows to 4 rows, and the added copies
        ' are never revisited.
        Dim Ios As Integer = dtKABPOV.Rows.Count - 1
        For i = 0 To Ios
            Dim rowREF As DataRow
            rowREF = dtKABPOV.Rows(i)
            With rowREF
                Dim rowNEU As DataRow
                rowNEU = dtKABPOV.NewRow
                For Each col As DataColumn In dtKABPOV.Columns
                    rowNEU(col.ColumnName) = rowREF(col.ColumnName)
                Next
                Try
                    rowNEU("PROJEKT") = zprojekt
                    rowNEU("OZ") = _zoz
                    dtKABPOV.Rows.Add(rowNEU)
                    Try
                        ' Each Update sends only the row just added; a failure is reported through
                        ' Fehlermeldung and stops the copy, and copies saved earlier stay stored.
                        daKABPOV.Update(dtKABPOV)
                    Catch ex As Exception
                        Dim oFehler As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                        Exit Sub
                    End Try
                Catch ex As Exception
                    ' Filling in or adding the new row failed; the ASK dialog with its single OK
                    ' button reports it and the copy stops.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Speichern der Positionsvariablen [KABPOV]!")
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
                Finally

                End Try
            End With
        Next
    End Sub
End Class
