' Posts a project's cost-element rows (KABEKT) as monthly entries in CTEPOS, collects problems in
' a protocol, and shows that protocol to the user. L_SOLL_MA reads the rows filtered by the
' characters in StammdatenArten. It prices each row through its group "A" cost type in KABKOA and
' hands the result to L_DB, which appends a CTEPOS row with the next running number. Any missing
' account is added to dtPROTO and counted in AnzahlFehler, and L_PROTO reports that count and
' writes the lines to a text file. L_KA_NULL zeroes the cost and hour totals of a project's group
' "A" cost types. The form fields daKABKOA and dtKABKOA are shared with L_SOLL_MA, so both methods
' replace their contents.
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.IO
Imports System.Math
Imports GL

Partial Friend Class KABUB795
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' The call stack of the caller, for Fehler.
    ''' </summary>
    Private Function GetStackTrace() As System.Diagnostics.StackTrace
        ' Skipping one frame drops GetStackTrace itself, so the trace starts at the method that
        ' caught the error; True asks for file and line information where symbols are available.
        Return New System.Diagnostics.StackTrace(1, True)
    End Function

    ''' <summary>
    ''' Shows and logs the error through GL's Fehlermeldung.
    ''' </summary>
    Private Sub Fehler(ByVal stack As System.Diagnostics.StackTrace, ByVal ex As Exception)
        Dim objError As New Fehlermeldung(stack, ex)
    End Sub

    ''' <summary>
    ''' For one project and cost center, runs one KABKOA lookup per matching KABEKT row and calls
    ''' L_DB once per row that finds its cost type, so each such row becomes its own CTEPOS entry.
    ''' </summary>
    Private Sub L_SOLL_MA(ByVal _pnr As String, ByVal _kst As Integer)

        Dim kos As Decimal = 0
        Dim summe_kos As Decimal = 0
        Dim std As Decimal = 0
        Dim summe_std As Decimal = 0
        Dim lfd_nr As Integer = 0
        Dim proto_nr As Integer = 0
        Dim ka As Integer = 0
        Dim fehler As String = ""
        Dim ok As Boolean = True
        Dim kofak As Decimal = 0

        ' The ART filter takes one character per art from StammdatenArten; only lengths 1 to 4 are
        ' split, and any other length leaves all ten slots at "±".
        Dim anzahl_arten As Integer = StammdatenArten.Length
        ' Unfilled slots keep "±", so the ten IN placeholders below always receive a value.
        Dim arten1 As String = "±"
        Dim arten2 As String = "±"
        Dim arten3 As String = "±"
        Dim arten4 As String = "±"
        Dim arten5 As String = "±"
        Dim arten6 As String = "±"
        Dim arten7 As String = "±"
        Dim arten8 As String = "±"
        Dim arten9 As String = "±"
        Dim arten10 As String = "±"

        If anzahl_arten = 1 Then
            arten1 = StammdatenArten.Substring(0, 1)
        ElseIf anzahl_arten = 2 Then
            arten1 = StammdatenArten.Substring(0, 1)
            arten2 = StammdatenArten.Substring(1, 1)
        ElseIf anzahl_arten = 3 Then
            arten1 = StammdatenArten.Substring(0, 1)
            arten2 = StammdatenArten.Substring(1, 1)
            arten3 = StammdatenArten.Substring(2, 1)
        ElseIf anzahl_arten = 4 Then
            arten1 = StammdatenArten.Substring(0, 1)
            arten2 = StammdatenArten.Substring(1, 1)
            arten3 = StammdatenArten.Substring(2, 1)
            arten4 = StammdatenArten.Substring(3, 1)
        End If

        Dim odbcCMD As New OdbcCommand
        odbcCMD.Parameters.Clear()
        odbcCMD.Connection = cnnPGMKAIBS
        ' ODBC binds "?" markers by position in the order parameters are added, so the ten ART
        ' parameters must stay in this order; their shared name has no effect.
        odbcCMD.CommandText = ("SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND STAMM > ? AND ART IN (?,?,?,?,?,?,?,?,?,?) ORDER BY OZ, TL,NR")
        odbcCMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        odbcCMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
        ' STAMM is bound as a character value, so "> ?" compares it as text against "0".
        odbcCMD.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = "0"
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten1
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten2
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten3
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten4
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten5
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten6
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten7
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten8
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten9
        odbcCMD.Parameters.Add("ART", Odbc.OdbcType.Char).Value = arten10
        odbcCMD.CommandType = CommandType.Text
        daKABEKT.SelectCommand = odbcCMD
        dtKABEKT = New DataTable
        ' Fill returns the number of rows loaded; with none, nothing is posted and no protocol
        ' line is written.
        If (daKABEKT.Fill(dtKABEKT) > 0) Then
            For r As Integer = 0 To dtKABEKT.Rows.Count - 1
                Dim odbcCMD1 As New OdbcCommand
                Try
                    odbcCMD1.Parameters.Clear()
                    odbcCMD1.Connection = cnnPGMKAIBS
                    odbcCMD1.CommandText = ("SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?")
                    odbcCMD1.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    odbcCMD1.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
                    odbcCMD1.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
                    ' The row's KA, trimmed, selects its cost type in group "A"; when no such cost
                    ' type exists, the row is skipped without a protocol entry.
                    odbcCMD1.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(dtKABEKT.Rows(r)("KA")).Trim
                    odbcCMD1.CommandType = CommandType.Text
                    daKABKOA.SelectCommand = odbcCMD1
                    dtKABKOA = New DataTable
                    daKABKOA.Fill(dtKABKOA)
                    If (dtKABKOA.Rows.Count > 0) Then
                        Dim sach_konto As Integer
                        Dim Sumpos As Decimal
                        Dim Sumlei As Decimal
                        sach_konto = iBSInt(dtKABKOA.Rows(0)("BEBU_SACH"))
                        ' A missing account is recorded and counted for L_PROTO, but the row is
                        ' still posted below with account 0.
                        If sach_konto = 0 Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = "Das Sachkonto fehlt in der Hauptkostenart '" & iBSStr(dtKABKOA.Rows(0)("NUMMER")).Trim & "' des Projektes: " & iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
                            dtPROTO.Rows.Add(drPROTO)
                            AnzahlFehler += 1
                        End If

                        ' Amount = KOS × KOF × KFAK, rounded to 2 places with halves away from
                        ' zero; e.g. 10.005 × 1 × 1 gives 10.01.
                        Sumpos = Round(iBSDec(dtKABEKT.Rows(r)("KOS")) * iBSDec(dtKABEKT.Rows(r)("KOF")) * iBSDec(dtKABKOA.Rows(0)("KFAK")), 2, MidpointRounding.AwayFromZero)

                        ' A zero LEI skips the division, so the quantity is FAK × KOF; otherwise
                        ' it is divided by LEI, e.g. FAK 2, KOF 3, LEI 4 gives 1.5, rounded to 6
                        ' places.
                        If iBSDec(dtKABEKT.Rows(r)("LEI")) = 0 Then
                            Sumlei = Round(iBSDec(dtKABEKT.Rows(r)("FAK")) * iBSDec(dtKABEKT.Rows(r)("KOF")), 6, MidpointRounding.AwayFromZero)
                        Else
                            Sumlei = Round((iBSDec(dtKABEKT.Rows(r)("FAK")) * iBSDec(dtKABEKT.Rows(r)("KOF"))) / iBSDec(dtKABEKT.Rows(r)("LEI")), 6, MidpointRounding.AwayFromZero)

                        End If

                        lfd_nr = 0
                        kofak = 0

                        ' The month passed on comes from the MONAT control, and the row's MES, BEZ
                        ' and NR go into CTEPOS as unit, text and number.
                        Call L_DB(_kst, MONAT.Value, sach_konto, Sumpos, Sumlei, iBSStr(dtKABEKT.Rows(r)("MES")), iBSStr(dtKABEKT.Rows(r)("BEZ")), iBSStr(dtKABEKT.Rows(r)("NR")))
                        kos = 0
                        std = 0
                    End If
                Catch ex As Exception
                    ' Exit For stops the loop on the first error; rows already posted stay in
                    ' CTEPOS, and the remaining rows are not processed.
                    Me.Fehler(GetStackTrace, ex)
                    Exit For
                Finally
                    If Not IsNothing(odbcCMD1) Then
                        odbcCMD1.Dispose()
                    End If
                End Try
            Next
        End If

    End Sub
    ''' <summary>
    ''' Appends one CTEPOS row for firm, month, cost center and account, numbering it after the
    ''' highest LFD_NR already stored for that same combination.
    ''' </summary>
    Private Sub L_DB(ByVal _kst As Integer, ByVal _mon As String, ByVal _sak As Integer, ByVal _kos As Decimal, ByVal _std As Decimal, ByVal _mes As String, ByVal _bez As String, ByVal _knr As String)

        Dim lfd_nr_ctepos As Integer = 0

        Dim odbcCMD5 As New OdbcCommand
        odbcCMD5.Parameters.Clear()
        Try
            odbcCMD5.Connection = cnnPGMDBIBS
            ' Descending order puts the highest LFD_NR in the first row, so only that row is
            ' needed.
            odbcCMD5.CommandText = "SELECT * FROM CTEPOS WHERE FIRMA = ? AND MONAT = ? AND KST = ? AND SACH_KTO = ? ORDER BY LFD_NR DESC"
            ' The firm comes from TST_FIRMA when it converts to a nonzero number, otherwise from
            ' AppVar.FIRMA; the insert below uses the same rule so the lookup and the new row
            ' agree.
            If iBSInt(TST_FIRMA.Text) <> 0 Then
                odbcCMD5.Parameters.Add("FIRMA", OdbcType.Int).Value = iBSInt(TST_FIRMA.Text)
            Else
                odbcCMD5.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            End If
            odbcCMD5.Parameters.Add("MONAT", OdbcType.DateTime).Value = MONAT.Value
            odbcCMD5.Parameters.Add("KST", OdbcType.Int).Value = _kst
            odbcCMD5.Parameters.Add("SACH_KTO", OdbcType.Int).Value = _sak
            odbcCMD5.CommandType = CommandType.Text
            daCTEPOS.SelectCommand = odbcCMD5
            dtCTEPOS = New DataTable
            dtCTEPOS.Clear()
            daCTEPOS.Fill(dtCTEPOS)
            If dtCTEPOS.Rows.Count = 0 Then
                lfd_nr_ctepos = 1
            Else
                ' E.g. an existing highest LFD_NR of 7 gives the new row 8; an empty result starts
                ' at 1.
                lfd_nr_ctepos = iBSInt(dtCTEPOS.Rows(0)("LFD_NR")) + 1
            End If

        Catch ex As Exception
            Fehler(GetStackTrace, ex)
            ' When the lookup fails, no row is inserted.
            Exit Sub
        Finally
            If Not IsNothing(odbcCMD5) Then
                odbcCMD5.Dispose()
            End If
        End Try

        Dim drCTEPOS As DataRow

        ' The new row comes from the table just filled, so it carries the columns returned by the
        ' SELECT on CTEPOS.
        drCTEPOS = dtCTEPOS.NewRow
        Try
            If iBSInt(TST_FIRMA.Text) <> 0 Then
                drCTEPOS("FIRMA") = iBSInt(TST_FIRMA.Text)
            Else
                drCTEPOS("FIRMA") = AppVar.FIRMA
            End If
            drCTEPOS("MONAT") = MONAT.Value
            drCTEPOS("KST") = _kst
            drCTEPOS("SACH_KTO") = _sak
            drCTEPOS("LFD_NR") = lfd_nr_ctepos
            drCTEPOS("ZEILE") = 0
            drCTEPOS("STAT") = 0
            drCTEPOS("BETRAG") = _kos
            drCTEPOS("MENGE") = _std
            drCTEPOS("ME") = _mes
            drCTEPOS("STAMM_TEXT") = _bez
            drCTEPOS("STAMM_NR") = _knr

        Catch ex As Exception
            Fehler(GetStackTrace, ex)
        End Try
        Try
            dtCTEPOS.Rows.Add(drCTEPOS)
            ' Update sends the newly added row back to CTEPOS through daCTEPOS.
            daCTEPOS.Update(dtCTEPOS)
        Catch ex As Exception
            Fehler(GetStackTrace, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the KABNR220 dialog modally unless the first KASPST row is marked as archived.
    ''' </summary>
    Private Sub L_NR(ByVal _pnr As String)
        Try
            ' An ARCHIV value of "T" returns without the dialog; any error in this check, such as
            ' dtKASPST having no rows, is ignored and the dialog is shown.
            If iBSStr(dtKASPST.Rows(0)("ARCHIV")).Trim = "T" Then
                Exit Sub
            End If
        Catch ex As Exception

        End Try

        Dim n As New KABNR220
        n.KABZG220_MH = "FA"
        n.ShowInTaskbar = False
        Try
            ' The form stays disabled while the dialog is open, and Finally re-enables it even
            ' when showing the dialog fails.
            Me.Enabled = False
            n.ShowDialog()
            n.Dispose()
        Catch ex As Exception
            Fehler(GetStackTrace, ex)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Resets the cost and hour totals of all group "A" cost types of a project to zero, writes
    ''' them back, then loads that group again.
    ''' </summary>
    Sub L_KA_NULL(ByVal _pnr As String)
        Dim odbcCMD8 As New OdbcCommand

        Try
            odbcCMD8.Parameters.Clear()
            odbcCMD8.Connection = cnnPGMKAIBS
            odbcCMD8.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            odbcCMD8.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            odbcCMD8.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _pnr
            odbcCMD8.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            odbcCMD8.CommandType = CommandType.Text
            daKABKOA.SelectCommand = odbcCMD8
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            If (dtKABKOA.Rows.Count = 0) Then
                ' ASKText is rebuilt from empty with keyed items before ASK reads it; here only T0
                ' and B0 carry text, and the other keys are set empty.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten der Gruppe 'A' gefunden!")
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
            Else
            End If
        Catch ex As Exception
            Fehler(GetStackTrace, ex)
            Exit Sub
        Finally
            If Not IsNothing(odbcCMD8) Then
                odbcCMD8.Dispose()
            End If
        End Try
        ' Each of these sixteen total columns is set to 0 in every loaded row; other columns are
        ' left as they were.
        For r As Integer = 0 To dtKABKOA.Rows.Count - 1
            dtKABKOA.Rows(r)("KOS_D") = 0
            dtKABKOA.Rows(r)("KOS_I") = 0
            dtKABKOA.Rows(r)("KOS_U") = 0
            dtKABKOA.Rows(r)("KOS_F") = 0
            dtKABKOA.Rows(r)("KOS_V") = 0
            dtKABKOA.Rows(r)("KOS_NEP") = 0
            dtKABKOA.Rows(r)("KOS_VA") = 0
            dtKABKOA.Rows(r)("KOS_FA") = 0
            dtKABKOA.Rows(r)("KOS_GS") = 0
            dtKABKOA.Rows(r)("KOS_IST") = 0
            dtKABKOA.Rows(r)("STUNDEN") = 0
            dtKABKOA.Rows(r)("STUNDEN_F") = 0
            dtKABKOA.Rows(r)("STD_VA") = 0
            dtKABKOA.Rows(r)("STD_FA") = 0
            dtKABKOA.Rows(r)("STD_GS") = 0
            dtKABKOA.Rows(r)("STD_IST") = 0
        Next

        Try
            ' Update writes only the rows changed above back to KABKOA.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Fehler(GetStackTrace, ex)
            Exit Sub
        End Try

        Dim odbcCMD9 As New OdbcCommand

        Try
            odbcCMD9.Parameters.Clear()
            odbcCMD9.Connection = cnnPGMKAIBS
            odbcCMD9.CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"
            odbcCMD9.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            ' The reload filters by PROJEKT_NR rather than _pnr, so dtKABKOA ends up holding the
            ' group "A" rows of PROJEKT_NR.
            odbcCMD9.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            odbcCMD9.Parameters.Add("GRUPPE", Odbc.OdbcType.Char).Value = "A"
            odbcCMD9.CommandType = CommandType.Text
            daKABKOA.SelectCommand = odbcCMD9
            dtKABKOA = New DataTable
            daKABKOA.Fill(dtKABKOA)

            If (dtKABKOA.Rows.Count = 0) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Kostenarten gefunden!")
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
            Else

            End If
        Catch ex As Exception
            Fehler(GetStackTrace, ex)
            Exit Sub
        Finally
            If Not IsNothing(odbcCMD9) Then
                odbcCMD9.Dispose()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Reports the AnzahlFehler count in an ASK message, then writes every dtPROTO line to a text
    ''' file and opens it.
    ''' </summary>
    Private Sub L_PROTO()

        Dim fname As String

        ASKText = ""
        PutItemID(ASKText, "T0", "Es sind '" & AnzahlFehler & "' Hinweise und/oder Warnungen aufgelistet worden!")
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


        ' Each user gets one fixed file name in TMPDIR, and File.CreateText overwrites the
        ' previous protocol.
        fname = TMPDIR & "\KABUB795_" & AppVar.BENUTZER & ".txt"

        Dim sw As StreamWriter = File.CreateText(fname)
        ' A header with the current time and the user name comes first, followed by a blank line
        ' and one line per dtPROTO row.
        sw.Write("Protokoll Sollkostenübergabe: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
        For Each r As DataRow In dtPROTO.Rows
            sw.Write(r("TEXT") & vbNewLine)
        Next
        sw.Close()

        ' Notepad is started with the file name once the writer is closed, so it shows the
        ' complete protocol.
        Process.Start("notepad.exe", fname)

    End Sub
End Class
