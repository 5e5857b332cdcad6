' Part of the KABUM218 form that spreads a total amount, held in the UMBE field, over two grids.
' L_SUFIK can fill that total by adding up EP_KAL over the project's positions whose position type
' is flagged FIKTIV. L_UMLEGEN splits the total over the selected or MARK-checked rows of OZANZ in
' proportion to their GPKA values, then calls L_RECHNEN. L_RECHNEN takes the fixed amounts and
' percentages in KAANZ off the total and writes what is left into the first KAANZ row flagged UMR.
' Messages go through ASKText, PutItemID and ASK, and L_UMLEGEN reads DollarStatus after ASK to
' decide how to go on.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports CYLARIA.ENTW.iBS
Imports GL

Partial Friend Class KABUM218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Recomputes the KAANZ amounts from the UMBE total: percentage rows get their amount from the
    ''' total, fixed-amount rows are subtracted as they stand, and the remainder lands in the UMR
    ''' row.
    ''' </summary>
    Sub L_RECHNEN()

        Dim ANTEIL As Decimal
        Dim UMP As Decimal

        ' UMBETRAG starts at the full total and shrinks row by row; a zero total leaves KAANZ
        ' untouched.
        Dim UMBETRAG As Decimal = Me.UMBE.Value


        If UMBETRAG = 0 Then
            Exit Sub
        End If

        Try
            ' The first UMR row's amount is cleared before deducting, so a remainder written by an
            ' earlier run is not subtracted from the total a second time. Only the first UMR row
            ' is cleared.
            For Each ROW As UltraGridRow In Me.KAANZ.Rows
                If ROW.Cells("UMR").Value = True Then
                    ROW.Cells("UMB").Value = 0
                    Exit For
                End If
            Next
        Catch ex As Exception
            ' Any exception ends the whole calculation once a GL.Fehlermeldung has been built, so
            ' the later loops never run on a half-processed grid.
            Dim st As New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try


        '#######################################################
        'Die fixen Prozentbeträge wegrechnen
        Try
            For Each ROW As UltraGridRow In Me.KAANZ.Rows
                ANTEIL = GL.iBSDec(ROW.Cells("UMB").Value)
                UMP = GL.iBSDec(ROW.Cells("UMP").Value)
                ' Rows with neither an amount nor a percentage add nothing and are skipped, which
                ' also covers the UMR row just cleared.
                If ANTEIL = 0 And UMP = 0 Then
                    Continue For
                End If
                ' With no percentage, the amount in UMB is a fixed share and is taken off the
                ' remaining total unchanged.
                If UMP = 0 Then
                    UMBETRAG = UMBETRAG - ANTEIL
                    UMP = ANTEIL * 100 / Me.UMBE.Value
                Else
                    ' A percentage takes priority over any amount already in UMB and overwrites
                    ' it, e.g. UMP 10 on a total of 1000 gives 100.00.
                    ANTEIL = UMP * Me.UMBE.Value / 100
                    UMBETRAG = UMBETRAG - ANTEIL
                    ROW.Cells("UMB").Value = ANTEIL.ToString("###,###,##0.00")
                End If
            Next
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try
        '#########################################################

        Try
            ' The remainder goes to the first UMR row only, e.g. total 1000 less 100 (10 %) less a
            ' fixed 250 leaves 650.00. If no row is flagged UMR, the remainder is written nowhere.
            For Each ROW As UltraGridRow In Me.KAANZ.Rows
                If ROW.Cells("UMR").Value = True Then
                    ROW.Cells("UMB").Value = UMBETRAG.ToString("###,###,##0.00")
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Checks the total and the marked OZANZ rows, asks for confirmation, then splits UMBE over the
    ''' marked rows in proportion to GPKA and finishes by recalculating KAANZ.
    ''' </summary>
    Private Sub L_UMLEGEN()

        Dim I As Integer
        Dim EP As Decimal
        Dim RUNDEN As Decimal


        ASKText = ""
        ' A zero total would make every share zero, so the user is warned and the method stops.
        If Me.UMBE.Value = 0 Then
            PutItemID(ASKText, "T0", "Der Umlagebetrag ist Null!")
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
            L_MA_INI()
            Me.UMBE.Focus()
            Exit Sub
        End If

        ' Kostenpositionen prüfen
        I = 0
        ' A row counts as marked when it is selected in the grid or its MARK cell is true; every
        ' later loop uses the same test.
        For Each Row As UltraGridRow In Me.OZANZ.Rows
            If Row.Selected = True _
                  Or Row.Cells("MARK").Value = True Then
                I = I + 1
            End If
        Next
        If I = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine markierten Positionen vorhanden!")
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
            L_MA_INI()
            Me.OZANZ.Focus()
            Exit Sub
        End If

        ASKText = ""
        PutItemID(ASKText, "T0", "Soll die Umlageverteilung für die")
        PutItemID(ASKText, "T1", "'" & I & "'")
        PutItemID(ASKText, "T2", "markierten Positionen jetzt erzeugt werden?")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "Anmerkung: Die Umlagebeträge/Umlageprozente der Kostenarten können je Kostenart definiert werden.")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch und markierte Positionen entfernen")
        PutItemID(ASKText, "B2", "Abbruch und markierte Positionen 'nicht' entfernen")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()

        ' Any answer above 1 aborts: marked rows are deselected, and only the value 2 also clears
        ' their MARK cells.
        If DollarStatus > 1 Then ' "markierte Positionen entfernen"
            For Each Row As UltraGridRow In Me.OZANZ.Rows
                If Row.Selected = True _
                    Or Row.Cells("MARK").Value = True Then
                    Row.Selected = False
                    If DollarStatus = 2 Then Row.Cells("MARK").Value = False
                End If
            Next
            Exit Sub
        End If

        'Die Summe der Kostenarten ermitteln, wird als Basis der Verteilung verwendet
        I = 0
        ' RUNDEN collects the sum of GPKA over the marked rows and serves as the base of the
        ' split.
        RUNDEN = 0
        EP = 0
        For Each Row As UltraGridRow In Me.OZANZ.Rows
            If Row.Selected = True _
                Or Row.Cells("MARK").Value = True Then
                EP = GL.iBSDec(Row.Cells("GPKA").Value)
                I = I + 1
                RUNDEN = RUNDEN + EP
            End If
        Next
        If I = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es sind keine markierten Positionen vorhanden!")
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
            L_MA_INI()
            Me.OZANZ.Focus()
            Exit Sub
        End If
        ' A zero base would mean dividing by zero in the split below, so the method stops here.
        If RUNDEN = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es ist keine Umlagebasis [=Gesamtsumme] vorhanden!")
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
            Me.OZANZ.Focus()
            Exit Sub
        End If

        'Verteilen
        Dim GP_VERTEILT As Decimal = 0
        I = 0
        ' Only marked rows with a zero EPZN get a share, but the base still includes marked rows
        ' with an EPZN, so in that case less than the full total is handed out. Example: UMBE 90,
        ' GPKA 100 and 200 gives 30.00 and 60.00.
        For Each Row As UltraGridRow In Me.OZANZ.Rows
            If Row.Selected = True _
                Or Row.Cells("MARK").Value = True Then
                If GL.iBSDec(Row.Cells("EPZN").Value) = 0 Then
                    EP = GL.iBSDec(Row.Cells("GPKA").Value)
                    ' Each share is rounded to cents on its own, so the parts need not add up to
                    ' the total exactly, e.g. 100 split over three equal rows gives 33.33 each,
                    ' 99.99 in all.
                    GP_VERTEILT = Math.Round(EP * Me.UMBE.Value / RUNDEN, 2, MidpointRounding.AwayFromZero)
                    ' GPUM gets the formatted text for display, GPUN the numeric value.
                    Row.Cells("GPUM").Value = GP_VERTEILT.ToString("###,###,##0.00")
                    Row.Cells("GPUN").Value = GP_VERTEILT
                    I = I + 1
                End If
            End If
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Der Umlagebetrag wurde [rein rechnerisch] auf '" & I & "' Positionen [Ohne Festpreis/Ziel-EP's!] verteilt.")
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

        ' The marks are cleared after the split so that a later run starts with no rows marked.
        For Each Row As UltraGridRow In Me.OZANZ.Rows
            If Row.Selected = True _
                Or Row.Cells("MARK").Value = True Then
                Row.Selected = False
                Row.Cells("MARK").Value = False
            End If
        Next

        ' KAANZ is recalculated so its amounts match the current UMBE total.
        L_RECHNEN()

    End Sub

    ''' <summary>
    ''' Finds the project's FIKTIV position type, loads the non-KZ_STUFE positions of that type
    ''' ordered by OZ, and sets UMBE to the sum of their EP_KAL.
    ''' </summary>
    Private Sub L_SUFIK()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ASKText = ""

        ' Die Positionsart [fiktiv] suchen
        Dim CmdKAANP As New OdbcCommand
        Dim POSART As Integer
        Dim KURZ As String

        Try
            ' ODBC binds the question marks by position, so the parameters must be added in the
            ' order the placeholders appear.
            CmdKAANP.Connection = cnnPGMKAIBS
            CmdKAANP.CommandText =
                "SELECT * FROM KABPOA " &
                "WHERE FIRMA = ? " &
                "AND PROJEKT = ? " &
                "AND FIKTIV = ?"
            CmdKAANP.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CmdKAANP.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            DBZugriff.MacheCmdParameterBool(CmdKAANP, "FIKTIV", True)
            CmdKAANP.CommandType = CommandType.Text
            daKABPOA.SelectCommand = CmdKAANP
            dtKABPOA = New DataTable
            daKABPOA.Fill(dtKABPOA)
            ' Without a FIKTIV position type there is nothing to search for, so the method informs
            ' the user and stops.
            If dtKABPOA.Rows.Count = 0 Then
                PutItemID(ASKText, "T0", "Es sind keine Fiktivpositionsarten im Projekt vorhanden!")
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
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            CmdKAANP.Dispose()
            If CmdKAANP IsNot Nothing Then
                CmdKAANP.Dispose()
            End If
        End Try
        ' This is reached only when the query returned rows; if several types are flagged FIKTIV,
        ' the first row is used.
        POSART = GL.iBSInt(dtKABPOA.Rows(0).Item("NUMMER"))
        KURZ = GL.iBSStr(dtKABPOA.Rows(0).Item("KURZ")).Trim()

        ' Positionen prüfen
        Dim CMDKABPOS As New OdbcCommand
        CMDKABPOS.Parameters.Clear()

        Try
            CMDKABPOS.Connection = cnnPGMKAIBS
            CMDKABPOS.CommandText =
                "SELECT * FROM KABPOS " &
                "WHERE FIRMA = ? " &
                "AND PROJEKT = ? " &
                "AND KZ_STUFE = ? " &
                "AND (POSART = ? OR POSART = ?) " &
                "ORDER BY OZ ASC"
            CMDKABPOS.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            CMDKABPOS.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            DBZugriff.MacheCmdParameterBool(CMDKABPOS, "KZ_STUFE", False)
            ' The same position type is matched once by its number and once by its short code, in
            ' the order of the two placeholders; the repeated parameter name does not matter
            ' because binding is positional.
            CMDKABPOS.Parameters.Add("POSART", OdbcType.Char).Value = POSART
            CMDKABPOS.Parameters.Add("POSART", OdbcType.Char).Value = KURZ

            CMDKABPOS.CommandType = CommandType.Text
            daKABPOS_F.SelectCommand = CMDKABPOS
            dtKABPOS_F = New DataTable
            daKABPOS_F.Fill(dtKABPOS_F)
            If dtKABPOS_F.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Es sind keine Fiktivpositionsarten im Projekt vorhanden!")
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
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            If CMDKABPOS IsNot Nothing Then
                CMDKABPOS.Dispose()
            End If
        End Try

        ' UMBE is reset so the sum of the found positions replaces any earlier total rather than
        ' adding to it.
        Me.UMBE.Value = 0
        Dim EP As Decimal = 0

        For ZZ As Integer = 0 To dtKABPOS_F.Rows.Count - 1
            EP = GL.iBSDec(dtKABPOS_F.Rows(ZZ).Item("EP_KAL"))
            Me.UMBE.Value = Me.UMBE.Value + EP
        Next

        ASKText = ""
        PutItemID(ASKText, "T0", "Es wurden '" & dtKABPOS_F.Rows.Count & "' Positionen gefunden.")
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
        Me.OZANZ.Focus()
    End Sub

    ''' <summary>
    ''' Highlights the total field while it has focus and shows its meaning in the status bar.
    ''' </summary>
    Private Sub UMBE_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles UMBE.Enter
        UMBE.Appearance.ForeColor = FARBE_AKT_V
        UMBE.Appearance.BackColor = FARBE_AKT_H
        iBS_SetStatusText("Gesamtumlagebetrag")
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Only key value 13 does anything, moving focus to the OZANZ grid; the other listed values are
    ''' caught and ignored.
    ''' </summary>
    Private Sub UMBE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UMBE.KeyDown
        Select Case e.KeyValue
            Case 38
            Case 40
            Case 39
            Case 37
            Case 34
            Case 36
            Case 13
                Me.OZANZ.Focus()
            Case 35
        End Select
    End Sub

    ''' <summary>
    ''' Restores the normal colours, clears the status text and always passes focus to OZANZ.
    ''' </summary>
    Private Sub UMBE_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles UMBE.Leave
        UMBE.Appearance.ForeColor = FARBE_WIF_V
        UMBE.Appearance.BackColor = FARBE_WIF_H
        iBS_SetStatusText("")
        Me.Refresh()
        Me.OZANZ.Focus()
    End Sub

End Class
