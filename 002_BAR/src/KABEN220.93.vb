' Runs inside the KABEN220 form to handle three tasks: checking the variable names in a formula
' text against KABPOV, marking tree rows in the OZANZ grid, and editing the KABEKT rows of the
' current position in the EKSAM grid. Every database query is keyed by PR_FIRMA, PROJEKT_NR and
' OZAktuell over cnnPGMKAIBS. Messages are built into ASKText with PutItemID and shown by ASK, and
' DollarStatus carries the outcome of L_PRVAR. L_EKSAM_ANZ must run before L_EKSAM_OK, because the
' save reads its row keys and edited values from the grid table that L_EKSAM_ANZ builds. The F7
' caption "F7: Abbruch" marks the edit mode as open, and "F7: Ende" marks it as closed.
Imports GL

Partial Friend Class KABEN220
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Checks every variable name in a formula. _ran is the text and _art selects the message
    ''' wording ("TL" or other). The result is returned only through DollarStatus: 0 when every name
    ''' exists in KABPOV, or when the text holds no ASCII letter at all; -1 after the first missing
    ''' name.
    ''' </summary>
    Private Sub L_PRVAR(ByVal _ran As String, ByVal _art As String)
        ' Reset first, so a run that finds nothing to check leaves 0 rather than a previous
        ' result.
        DollarStatus = 0

        ' Only the first space-separated token is examined, and only its part left of "=", so for
        ' "a+b=5 rest" just "a+b" is checked.
        Dim _myarr() As String = iBSStr(_ran).Trim.Split(" "c)
        Dim _myarr1() As String = _myarr(0).Split("="c)
        ' A text with no ASCII letter, such as "2*3,5", cannot hold a name and is skipped
        ' entirely.
        If _myarr1(0) Like "*[A-Z]*" Or _myarr1(0) Like "*[a-z]*" Then
            Dim _ntext As String = ""
            Dim _numflag As Boolean = False
            Dim _i As Integer
            ' Digits and commas are passed over without closing the current name. Any character
            ' not handled by a branch below is also passed over, so a name is closed only by + - *
            ' / or by the end of the text.
            For _i = 0 To _myarr1(0).Length - 1
                If (_myarr1(0).Substring(_i, 1) >= "0" And _myarr1(0).Substring(_i, 1) <= "9") Or _myarr1(0).Substring(_i, 1) = "," Then
                    'OK
                ElseIf (_myarr1(0).Substring(_i, 1) >= "A" And _myarr1(0).Substring(_i, 1) <= "Z") Or (_myarr1(0).Substring(_i, 1) >= "a" And _myarr1(0).Substring(_i, 1) <= "z") Then
                    ' ASCII letters, and in the next branch the umlauts and ß, are appended to the
                    ' name being collected; _numflag records that a name is open.
                    _ntext = _ntext & _myarr1(0).Substring(_i, 1)
                    _numflag = True
                ElseIf _myarr1(0).Substring(_i, 1) = "Ä" Or _myarr1(0).Substring(_i, 1) = "ä" Or _myarr1(0).Substring(_i, 1) = "Ö" Or _myarr1(0).Substring(_i, 1) = "ö" Or _myarr1(0).Substring(_i, 1) = "Ü" Or _myarr1(0).Substring(_i, 1) = "ü" Or _myarr1(0).Substring(_i, 1) = "ß" Then
                    _ntext = _ntext & _myarr1(0).Substring(_i, 1)
                    _numflag = True
                ElseIf _myarr1(0).Substring(_i, 1) = "+" Or _myarr1(0).Substring(_i, 1) = "-" Or _myarr1(0).Substring(_i, 1) = "*" Or _myarr1(0).Substring(_i, 1) = "/" Then
                    ' "pi" in any letter case is treated as a constant and is not looked up; the
                    ' name is just discarded.
                    If _numflag = True And _ntext.ToLower = "pi" Then
                        _ntext = ""
                        _numflag = False
                    ElseIf _numflag = True Then
                        ' Looks up the closed name as NUMMER in KABPOV for the current company,
                        ' project and position.
                        Using _cmd As New Odbc.OdbcCommand
                            Try
                                _cmd.Connection = cnnPGMKAIBS
                                _cmd.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NUMMER = ?"
                                _cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                _cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                _cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                                _cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _ntext
                                _cmd.CommandType = CommandType.Text
                                daKABPOV.SelectCommand = _cmd
                                ' dtKABPOV is replaced on every lookup, so after the call it holds
                                ' only the last query's rows.
                                dtKABPOV = New DataTable
                                daKABPOV.Fill(dtKABPOV)
                                ' No matching row means an unknown variable: a warning is shown
                                ' naming the variable, and the scan stops at this first miss.
                                If dtKABPOV.Rows.Count = 0 Then
                                    ASKText = ""
                                    If _art = "TL" Then
                                        PutItemID(ASKText, "T0", "Fehler beim Speichern der Teilleistung!")
                                    Else
                                        PutItemID(ASKText, "T0", "Fehler beim Speichern des Einzelkostenansatzes!")
                                    End If
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "Die Variable '" & _ntext & "' ist nicht vorhanden!")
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
                                    ' The value is set only after ASK returns, so callers see -1
                                    ' for a missing variable. A query that throws is caught here,
                                    ' reported, and also gives -1.
                                    DollarStatus = -1
                                    Exit Sub
                                End If
                            Catch ex As Exception
                                Dim IV As Fehlermeldung
                                IV = New Fehlermeldung(New StackTrace, ex, False, "")
                                DollarStatus = -1
                                Exit Sub
                            End Try
                        End Using
                        ' A name that was found is cleared so the next characters start a new
                        ' name.
                        _ntext = ""
                        _numflag = False
                    End If
                End If
            Next
            ' A name still open at the end of the text has no operator after it and is checked
            ' here. Example: "abc+2*pi-x" looks up "abc" at "+", drops "pi" at "-", then looks up
            ' "x" here.
            If _ntext <> "" Then
                If _ntext.ToLower = "pi" Then
                    _ran = 3.1416
                Else
                    Using _cmd As New Odbc.OdbcCommand
                        Try
                            _cmd.Connection = cnnPGMKAIBS
                            _cmd.CommandText = "SELECT * FROM KABPOV WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NUMMER = ?"
                            _cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            _cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            _cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
                            _cmd.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = _ntext
                            _cmd.CommandType = CommandType.Text
                            daKABPOV.SelectCommand = _cmd
                            dtKABPOV = New DataTable
                            daKABPOV.Fill(dtKABPOV)
                            If dtKABPOV.Rows.Count = 0 Then
                                ASKText = ""
                                If _art = "TL" Then
                                    PutItemID(ASKText, "T0", "Fehler beim Speichern der Teilleistung!")
                                Else
                                    PutItemID(ASKText, "T0", "Fehler beim Speichern des Einzelkostenansatzes!")
                                End If
                                PutItemID(ASKText, "T1", "")
                                PutItemID(ASKText, "T2", "Die Variable '" & _ntext & "' ist nicht vorhanden!")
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
                                DollarStatus = -1
                                Exit Sub
                            End If
                        Catch ex As Exception
                            Dim IV As Fehlermeldung
                            IV = New Fehlermeldung(New StackTrace, ex, False, "")
                            DollarStatus = -1
                            Exit Sub
                        End Try
                    End Using
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colours the TX cell light pink in tree mode when its text contains one of the markers
    ''' "[NEP]", "[Text]" or "[???]".
    ''' </summary>
    Private Sub OZANZ_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles OZANZ.InitializeRow
        If e.ReInitialize = True Then
        End If
        ' Any exception is swallowed, for example when the TX value is Nothing and IndexOf cannot
        ' be called, so such a row simply keeps its colour.
        Try
            If P_TREE = True Then
                If e.Row.Cells("TX").Value.IndexOf("[NEP]") >= 0 Or e.Row.Cells("TX").Value.IndexOf("[Text]") >= 0 Or e.Row.Cells("TX").Value.IndexOf("[???]") >= 0 Then
                    e.Row.Cells("TX").Appearance.BackColor = Color.LightPink
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Keeps a single KABPO113 window in X_KABPO113. The first click creates and shows it; later
    ''' clicks only maximize the existing one.
    ''' </summary>
    Private Sub tsm_KABPO113P_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_KABPO113P.Click
        Cursor.Current = Cursors.WaitCursor

        Dim KABPO113 As New KABPO113
        AddOwnedForm(KABPO113)

        Try
            ' An instance whose owner converts to blank text is discarded. So is one whose check
            ' throws, as when X_KABPO113 is Nothing and .Owner fails. Either way a new window is
            ' built below.
            If iBSStr(CType(X_KABPO113, Form).Owner).Trim = Nothing Then
                X_KABPO113 = Nothing
            End If
        Catch ex As Exception
            X_KABPO113 = Nothing
        End Try

        ' The new window is owned by this form and kept out of the taskbar; an existing one is
        ' maximized and the handler returns before Show.
        If X_KABPO113 Is Nothing Then
            X_KABPO113 = New KABPO113
            AddOwnedForm(X_KABPO113)
            X_KABPO113.ShowInTaskbar = False
        Else
            X_KABPO113.WindowState = FormWindowState.Maximized
            Exit Sub
        End If
        Try
            X_KABPO113.Show()
            X_KABPO113.Activate()
        Catch ex As Exception

        Finally

        End Try
    End Sub

    Private Sub tsm_EKSAM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EKSAM.Click
        L_EKSAM_ANZ()
    End Sub

    ''' <summary>
    ''' Opens the grid editor for the KABEKT rows of the current position. It loads them ordered by
    ''' TL and NR, converts them into a display table with formatted text, binds it to EKSAM and
    ''' switches the visible panels.
    ''' </summary>
    Private Sub L_EKSAM_ANZ()
        ' If an edit mode is already open, its cancel button is clicked first so the two modes do
        ' not overlap; then the caption marks this mode as open.
        If F7.Text = "F7: Abbruch" Then
            F7.PerformClick()
        End If
        F7.Text = "F7: Abbruch"
        Dim _Cmd As New Odbc.OdbcCommand
        _Cmd.Parameters.Clear()
        _Cmd.Connection = cnnPGMKAIBS
        _Cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? ORDER BY TL ASC, NR ASC"
        _Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        _Cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
        _Cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
        _Cmd.CommandType = CommandType.Text
        daKABEKT.SelectCommand = _Cmd
        dtKABEKT = New DataTable
        ' An empty position shows an information message and leaves without touching the grid.
        If daKABEKT.Fill(dtKABEKT) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "In dieser Position sind keine EKT's vorhanden!")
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
            ASK() : Exit Sub
        End If
        EKSAM.DisplayLayout.ValueLists.Clear()

        ' Numeric columns are stored as formatted strings so defaults can be blanked. FAK and LEI
        ' stay Decimal because they are not shown formatted and are written back unchanged.
        Dim _dt As New DataTable
        _dt.Columns.Add("ART", GetType(String))
        _dt.Columns.Add("TNR", GetType(String))
        _dt.Columns.Add("ENR", GetType(String))
        _dt.Columns.Add("BEZ", GetType(String))
        _dt.Columns.Add("ME_", GetType(String))
        _dt.Columns.Add("KA_", GetType(String))
        _dt.Columns.Add("KAB", GetType(String))
        _dt.Columns.Add("STD", GetType(String))
        _dt.Columns.Add("KOS", GetType(String))
        _dt.Columns.Add("KOF", GetType(String))
        _dt.Columns.Add("RAF", GetType(String))
        _dt.Columns.Add("RAL", GetType(String))

        _dt.Columns.Add("FAK", GetType(Decimal))
        _dt.Columns.Add("LEI", GetType(Decimal))

        Try
            Dim _i As Integer
            For _i = 0 To dtKABEKT.Rows.Count - 1
                Dim _dr As DataRow = _dt.NewRow
                Try
                    ' The cost type ART and its text KAB come from the first row of dtKABKOA, read
                    ' right after L_PRUEF_KA runs with this row's KA. If reading that row fails,
                    ' ART falls back to "B".
                    L_PRUEF_KA(iBSStr(dtKABEKT.Rows(_i)("KA")).Trim)
                    _dr("ART") = iBSStr(dtKABKOA.Rows(0).Item("ART")).Trim
                Catch ex As Exception
                    _dr("ART") = "B"
                End Try

                ' "##0" prints the integer without separators or leading zeros, for example 7
                ' becomes "7". L_EKSAM_OK reads these two cells back as the row key.
                _dr("TNR") = iBSInt(dtKABEKT.Rows(_i)("TL")).ToString("##0")
                _dr("ENR") = iBSInt(dtKABEKT.Rows(_i)("NR")).ToString("##0")
                _dr("BEZ") = iBSStr(dtKABEKT.Rows(_i)("BEZ")).Trim
                _dr("ME_") = iBSStr(dtKABEKT.Rows(_i)("ME")).Trim
                _dr("KA_") = iBSStr(dtKABEKT.Rows(_i)("KA")).Trim
                If dtKABKOA.Rows.Count > 0 Then _dr("KAB") = iBSStr(dtKABKOA.Rows(0).Item("BEZ")).Trim
                ' Formatting follows the current culture. The blanking checks below compare
                ' against comma-decimal text such as "0,0000", so they match only where the comma
                ' is the decimal separator; there 1234.5 for KOS prints "1.234,50".
                _dr("STD") = iBSDec(dtKABEKT.Rows(_i)("STD")).ToString("###,###,##0.0000")
                _dr("KOS") = iBSDec(dtKABEKT.Rows(_i)("KOS")).ToString("###,###,##0.00")
                _dr("KOF") = iBSDec(dtKABEKT.Rows(_i)("KOF")).ToString("###,###,##0.0000")
                _dr("RAF") = iBSStr(dtKABEKT.Rows(_i)("RAF")).Trim
                _dr("RAL") = iBSStr(dtKABEKT.Rows(_i)("RAL")).Trim
                _dr("FAK") = iBSDec(dtKABEKT.Rows(_i)("FAK"))
                _dr("LEI") = iBSDec(dtKABEKT.Rows(_i)("LEI"))

                ' Zero values and the factor 1 are shown blank, except a KOF of zero, which shows
                ' "0", so only values that differ from the default stand out.
                If _dr("STD") = "0,0000" Then
                    _dr("STD") = ""
                End If
                If _dr("KOS") = "0,00" Then
                    _dr("KOS") = ""
                End If
                If _dr("KOF") = "0,0000" Then
                    _dr("KOF") = "0"
                End If
                If _dr("KOF") = "1,0000" Then
                    _dr("KOF") = ""
                End If
                If _dr("RAF") = "1" Then
                    _dr("RAF") = ""
                End If
                If _dr("RAL") = "1" Then
                    _dr("RAL") = ""
                End If
                ' RAF and RAL are copied as stored text, so both "1" and "1,000" are taken as the
                ' default value 1.
                If _dr("RAF") = "1,000" Then
                    _dr("RAF") = ""
                End If
                If _dr("RAL") = "1,000" Then
                    _dr("RAL") = ""
                End If
                _dt.Rows.Add(_dr)
            Next
            EKSAM.DataSource = _dt
        Catch ex As Exception

        Finally

        End Try
        ' The first row's BEZ cell is activated and put into editing, so typing starts at the
        ' description. This relies on at least one row, which the empty check above ensures.
        EKSAM.Rows(0).Cells("BEZ").Activated = True
        EKSAM.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ActivateCell, False, False)
        ' The three other edit areas are hidden while the cost-item grid is shown.
        TLANZ.Visible = False
        TLEIN.Visible = False
        EKEIN.Visible = False

        KAANZ_Panel.Visible = True
        KAANZ.Show()
    End Sub

    ''' <summary>
    ''' Saves the EKSAM grid back to KABEKT row by row, then refreshes the position and leaves the
    ''' edit mode.
    ''' </summary>
    Private Sub L_EKSAM_OK()
        Dim _i As Integer
        For _i = 0 To EKSAM.Rows.Count - 1
            ' The row being saved is selected and activated, then cleared after its save, so the
            ' grid marks the row in progress.
            EKSAM.Rows(_i).Selected = True
            EKSAM.Rows(_i).Activated = True
            Dim _Cmd As New Odbc.OdbcCommand
            _Cmd.Parameters.Clear()
            _Cmd.Connection = cnnPGMKAIBS
            _Cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND TL = ? AND NR = ?"
            _Cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            _Cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            _Cmd.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZAktuell
            ' TL and NR are parsed back from the "##0" text cells to find the one KABEKT row this
            ' grid row came from.
            _Cmd.Parameters.Add("TL", Odbc.OdbcType.Int).Value = iBSInt(EKSAM.Rows(_i).Cells("TNR").Value)
            _Cmd.Parameters.Add("NR", Odbc.OdbcType.Int).Value = iBSInt(EKSAM.Rows(_i).Cells("ENR").Value)
            _Cmd.CommandType = CommandType.Text
            daKABEKT.SelectCommand = _Cmd
            dtKABEKT = New DataTable

            ' A grid row whose KABEKT row no longer exists is skipped without a message.
            If daKABEKT.Fill(dtKABEKT) > 0 Then

                dtKABEKT.Rows(0).Item("BEZ") = iBSStr(EKSAM.Rows(_i).Cells("BEZ").Value).Trim
                dtKABEKT.Rows(0).Item("ME") = iBSStr(EKSAM.Rows(_i).Cells("ME_").Value).Trim
                dtKABEKT.Rows(0).Item("KA") = iBSStr(EKSAM.Rows(_i).Cells("KA_").Value).Trim
                ' STD and KOS are read back from their formatted text with iBSDec.
                dtKABEKT.Rows(0).Item("STD") = iBSDec(EKSAM.Rows(_i).Cells("STD").Value)
                dtKABEKT.Rows(0).Item("KOS") = iBSDec(EKSAM.Rows(_i).Cells("KOS").Value)
                dtKABEKT.Rows(0).Item("RAF") = iBSStr(EKSAM.Rows(_i).Cells("RAF").Value).Trim
                dtKABEKT.Rows(0).Item("RAL") = iBSStr(EKSAM.Rows(_i).Cells("RAL").Value).Trim
                ' FAK and LEI are filled from KABEKT when the list is built.
                dtKABEKT.Rows(0).Item("FAK") = iBSDec(EKSAM.Rows(_i).Cells("FAK").Value)
                dtKABEKT.Rows(0).Item("LEI") = iBSDec(EKSAM.Rows(_i).Cells("LEI").Value)

                ' A blank KOF cell, shown blank for 1, is saved as 1. Only a "0", shown for a
                ' stored zero or typed, stores 0.
                If iBSStr(EKSAM.Rows(_i).Cells("KOF").Value).Trim = "0" Then
                    dtKABEKT.Rows(0).Item("KOF") = 0
                ElseIf iBSDec(EKSAM.Rows(_i).Cells("KOF").Value) = 0 Then
                    dtKABEKT.Rows(0).Item("KOF") = 1
                Else
                    dtKABEKT.Rows(0).Item("KOF") = iBSDec(EKSAM.Rows(_i).Cells("KOF").Value)
                End If

                ' A zero LEI or FAK is saved as 1, so for example a LEI of 0 in the grid is stored
                ' as 1.
                If dtKABEKT.Rows(0).Item("LEI") = 0 Then
                    dtKABEKT.Rows(0).Item("LEI") = 1
                End If
                If dtKABEKT.Rows(0).Item("FAK") = 0 Then
                    dtKABEKT.Rows(0).Item("FAK") = 1
                End If

                ' A failed update is reported for this row only, and the loop goes on with the
                ' next row.
                Try
                    daKABEKT.Update(dtKABEKT)
                Catch ex As Exception
                    Dim IV As Fehlermeldung
                    IV = New Fehlermeldung(New StackTrace, ex, False, "")
                End Try
            End If
            Threading.Thread.Sleep(10)
            EKSAM.Rows(_i).Selected = False
            EKSAM.Rows(_i).Activated = False
        Next
        ' Position_Von and Position_Bis hold the current position only while L_NR, L_HOLE_PS and
        ' L_ANZ_TL run, and are cleared again afterwards.
        Position_Von = OZAktuell
        Position_Bis = OZAktuell
        L_NR("")
        L_HOLE_PS()
        L_ANZ_TL()
        ' The caption goes back to "F7: Ende" to mark the mode closed; the grid panel is hidden
        ' and TLEKT is shown again.
        F7.Text = "F7: Ende"
        EKSAM_Panel.Visible = False
        TLEKT.Show()
        Position_Von = ""
        Position_Bis = ""
    End Sub
End Class
