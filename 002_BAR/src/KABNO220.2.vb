' Recalculates cost-type factors and the entry rows that depend on them, driven by an editable
' grid. L_HOLE_KA loads the group "A" KABKOA records into KAANZ and adds two text columns, BGA and
' BGN, both seeded from BGK, so that the user changes only BGN. The edit handler can copy one BGN
' value to every row when CB_ALL is checked. L_LESE_KA then walks the grid and calls L_LESE_EKT
' for each changed, nonzero factor; that method writes the new BGK and BFAK to KABKOA and rescales
' the KABEKT rows of that cost type. The adapters, tables and connection are shared form state, so
' each query first replaces the adapter's select command before filling.
Imports CYLARIA.ENTW.iBS
Imports GL
Imports CT = CYLARIA.ENTW.iBS.CT
Imports iBS = GL.GLModule
Imports System.Data.Odbc

Partial Friend Class KABNO220
    Inherits CYLARIA.ENTW.iBS.iBSForm


    ''' <summary>
    ''' Applies every edited factor in the grid, then reports how many cost types were passed on
    ''' and, if any were, runs the numbering dialog and closes the form.
    ''' </summary>
    Private Sub L_LESE_KA()

        Dim i As Integer = 0
        ' BGA and BGN arrive as six-decimal text from L_HOLE_KA and are turned back into decimals
        ' here for comparison.
        Dim BGA As Decimal = 0
        Dim BGN As Decimal = 0
        Dim _ka As String = ""

        Try
            For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows
                ' Marking the row active and selected highlights the row being processed; both
                ' flags are reset at the end of each pass.
                zeile.Activated = True
                zeile.Selected = True

                ' Vorbelegung Selektionskriterien
                If zeile.Cells("BGN").Value = Nothing Then
                    ' nichts tun
                Else
                    BGA = iBS.iBSDec(zeile.Cells("BGA").Value)
                    BGN = iBS.iBSDec(zeile.Cells("BGN").Value)

                    ' A row is skipped when its factor is unchanged or zero; e.g. BGA "1.250000"
                    ' with BGN "1.250000" is skipped, while BGN "1.300000" is processed.
                    If BGA = BGN Or BGN = 0 Then ' nichts tun
                    Else

                        ' i counts rows handed to L_LESE_EKT, including ones where that method
                        ' returns early without writing.
                        i += 1

                        ' KA ermitteln
                        _ka = iBS.iBSStr(zeile.Cells("NUMMER").Value).Trim

                        ' Statusanzeige
                        Me.iBS_SetStatusText("EKT Neuberechnung [" & _ka & "] aktiv...")

                        ' Repainting lets the status text appear while the loop runs synchronously
                        ' on the form's thread.
                        Me.Refresh()

                        L_LESE_EKT(_ka, BGN)

                    End If
                End If

                zeile.Activated = False
                zeile.Selected = False

            Next

        Catch ex As Exception
            ' Any exception ends the whole loop; cost types already handled have been passed to
            ' Update, and neither the summary nor the numbering dialog follows.
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally

        End Try
        '*** Verarbeitungshinweis
        If i = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine unterschiedlichen BGK Faktoren gefunden!")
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
        Else
            '*** Nummernkreis
            L_NR()

            '*** Verarbeitungshinweis
            ASKText = ""
            ' The count is concatenated into the message text, so it reports the number of rows
            ' passed to L_LESE_EKT.
            PutItemID(ASKText, "T0", "Es wurden '" & i & "' Kostenarten geändert!")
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

            ' The form closes only after at least one row was processed; with none it stays open
            ' for further edits.
            Me.Close()

        End If


    End Sub

    ''' <summary>
    ''' Reads the single KABKOA record for the cost type, computes the new BFAK from its factors and
    ''' the new BGN, saves both, then rescales each KABEKT row of that cost type by the ratio of old
    ''' to new BFAK.
    ''' </summary>
    Private Sub L_LESE_EKT(ByVal _ka As String, ByVal _bgn As Decimal)

        Dim BFAK As Decimal = 0
        Dim BFAKN As Decimal = 0
        Dim KFak As Decimal
        Dim ZFak As Decimal
        Dim AGK As Decimal
        Dim WUG As Decimal

        Dim odbCMD As New OdbcCommand
        With odbCMD
            .Parameters.Clear()
            .Connection = cnnPGMKAIBS
            ' Same query as in L_HOLE_KA, narrowed by NUMMER; dtKABKOA is replaced, so it no
            ' longer refers to the table the grid is bound to.
            .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? AND NUMMER = ?"

            .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            .Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
            .Parameters.Add("NUMMER", OdbcType.Char).Value = _ka
            .CommandType = CommandType.Text

            daKABKOA.SelectCommand = odbCMD
            dtKABKOA = New DataTable

            daKABKOA.Fill(dtKABKOA)

            ' No matching record: an error-coded message is shown and nothing is changed for this
            ' cost type.
            If dtKABKOA.Rows.Count = 0 Then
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
                odbCMD.Dispose()
                Exit Sub
            End If

        End With

        ' Only the first returned row is used; the four factors default through iBSDec.
        KFak = iBS.iBSDec(dtKABKOA.Rows(0).Item("KFAK"))
        ZFak = iBS.iBSDec(dtKABKOA.Rows(0).Item("ZFAK"))
        AGK = iBS.iBSDec(dtKABKOA.Rows(0).Item("AGK"))
        WUG = iBS.iBSDec(dtKABKOA.Rows(0).Item("WUG"))

        ' The old BFAK is kept before being overwritten because the rescaling below uses BFAKalt /
        ' BFAKN; e.g. KFAK 1, ZFAK 1, BGN 1.2, AGK 1.1, WUG 1 give 1.32, and an old BFAK of 1.1
        ' gives a ratio of 0.833333.
        Dim BFAKalt As Decimal = iBS.iBSDec(dtKABKOA.Rows(0).Item("BFAK"))
        '*** neuen BFAK berechnen

        BFAKN = Math.Round(KFak * ZFak * _bgn * AGK * WUG, 6, MidpointRounding.AwayFromZero)
        ' A zero result stops before any write, which also keeps every later division by BFAKN
        ' from dividing by zero.
        If BFAKN = 0 Then odbCMD.Dispose() : Exit Sub

        ' BGK takes the new factor, so a later reload seeds BGA and BGN with it.
        dtKABKOA.Rows(0).Item("BGK") = _bgn
        dtKABKOA.Rows(0).Item("BFAK") = BFAKN

        Try
            ' If saving the cost type fails, the error is logged and the KABEKT rows are left
            ' untouched.
            daKABKOA.Update(dtKABKOA)
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            odbCMD.Dispose()
        End Try
        '*** alle EKT-Sätze lesen

        Dim odbcEKT As New OdbcCommand
        odbcEKT.Parameters.Clear()
        odbcEKT.Connection = cnnPGMKAIBS
        ' Rows are read in OZ order, which also sets the order of the progress steps.
        odbcEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND KA = ? order by OZ"

        odbcEKT.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        odbcEKT.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
        odbcEKT.Parameters.Add("KA", OdbcType.Char).Value = _ka
        odbcEKT.CommandType = CommandType.Text

        daKABEKT.SelectCommand = odbcEKT
        ' The existing table is cleared rather than replaced, so its columns from earlier fills
        ' remain.
        dtKABEKT.Clear()

        ' Fill returns the row count; with no entries the method ends before the progress bar is
        ' started, so the later "AUS" calls pair only with this "EIN".
        If daKABEKT.Fill(dtKABEKT) = 0 Then Exit Sub
        L_PB_ANZ("EIN", dtKABEKT.Rows.Count)

        '*** Deklaration
        Dim RFak As String = ""
        Dim RLei As String = ""
        Dim Fak As Decimal = 0
        Dim Lei As Decimal = 0
        Dim std As Decimal = 0
        Dim Kos As Decimal = 0


        For obj = 0 To dtKABEKT.Rows.Count - 1
            UPB.PerformStep()
            RFak = iBS.iBSStr(dtKABEKT.Rows(obj).Item("RAF")).Trim
            RLei = iBS.iBSStr(dtKABEKT.Rows(obj).Item("RAL")).Trim
            Fak = iBS.iBSDec(dtKABEKT.Rows(obj).Item("FAK"))
            Lei = iBS.iBSDec(dtKABEKT.Rows(obj).Item("LEI"))
            std = iBS.iBSDec(dtKABEKT.Rows(obj).Item("STD"))
            Kos = iBS.iBSDec(dtKABEKT.Rows(obj).Item("KOS"))

            ' CB_FAK takes precedence over CB_LEI; when neither is checked, the rate or amount is
            ' rescaled instead, so exactly one field group changes per row.
            If CB_FAK.Checked = True Then
                '*** neuer Faktor
                If RFak = "" Then
                    ' With no RAF formula the factor becomes the ratio itself and its text is
                    ' stored as the formula; ToString uses the current culture, so the decimal
                    ' separator follows the user's settings.
                    Fak = Math.Round(BFAKalt / BFAKN, 6, MidpointRounding.AwayFromZero)
                    RFak = Fak.ToString("#0.000000")
                Else
                    ' An existing formula is wrapped in brackets and the rescaled factor appended;
                    ' e.g. RAF "2*3", FAK 6 and the ratio 1.1/1.32 give FAK 5.000000 and RAF
                    ' "(2*3)*5.000000".
                    Fak = Fak * BFAKalt
                    Fak = Math.Round(Fak / BFAKN, 6, MidpointRounding.AwayFromZero)
                    RFak = "(" & RFak & ")*" & Fak.ToString("#0.000000")
                End If

            ElseIf CB_LEI.Checked = True Then
                '*** neue Leistung
                If RLei = "" Then
                    ' Same rules as for the factor, applied to LEI and its RAL formula text.
                    Lei = Math.Round(BFAKalt / BFAKN, 6, MidpointRounding.AwayFromZero)
                    RLei = Lei.ToString("#0.000000")
                Else
                    Lei = Lei * BFAKalt
                    Lei = Math.Round(Lei / BFAKN, 6, MidpointRounding.AwayFromZero)
                    RLei = "(" & RLei & ")*" & Lei.ToString("#0.000000")
                End If

            Else
                '*** neuer Std-Satz
                If std = 0 Then
                    ' Rows without hours have their cost amount scaled at two decimals; rows with
                    ' hours have STD scaled at four decimals and KOS kept as read.
                    Kos = Math.Round((Kos * BFAKalt) / BFAKN, 2, MidpointRounding.AwayFromZero)
                Else
                    std = Math.Round((std * BFAKalt) / BFAKN, 4, MidpointRounding.AwayFromZero)
                End If

            End If

            ' All six fields are written back, so unchanged values are reassigned with the values
            ' that were read.
            dtKABEKT.Rows(obj).Item("RAF") = RFak
            dtKABEKT.Rows(obj).Item("RAL") = RLei
            dtKABEKT.Rows(obj).Item("FAK") = Fak
            dtKABEKT.Rows(obj).Item("LEI") = Lei
            dtKABEKT.Rows(obj).Item("STD") = std
            dtKABEKT.Rows(obj).Item("KOS") = Kos

        Next

        '*** speichern

        Try
            ' On failure the progress bar is closed and the exception is rethrown, which ends the
            ' loop in L_LESE_KA.
            daKABEKT.Update(dtKABEKT)
        Catch ex As Exception
            L_PB_ANZ("AUS", 0)
            Throw
        Finally
            If odbcEKT Is Nothing = False Then odbcEKT.Dispose() : odbcEKT = Nothing
        End Try

        L_PB_ANZ("AUS", 0)


    End Sub

    ''' <summary>
    ''' Opens the KABNR220 dialog unless the project is flagged as archive with "T".
    ''' </summary>
    Private Sub L_NR()

        '*** nur bei NICHT Archiv
        Try
            ' Errors reading the flag, such as an empty dtKASPST, are swallowed, and the dialog is
            ' then shown.
            If iBS.iBSStr(dtKASPST.Rows(0).Item("ARCHIV")).Trim = "T" Then
                Exit Sub
            End If
        Catch ex As Exception

        End Try

        Dim _KABNR As New KABNR220
        _KABNR.ShowInTaskbar = False
        Try
            ' The form is disabled during the modal dialog, and the Finally block re-enables it
            ' even when ShowDialog throws.
            Me.Enabled = False
            _KABNR.ShowDialog()
            _KABNR.Dispose()
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Fills the grid with all group "A" cost types of the project and prepares the editable factor
    ''' columns.
    ''' </summary>
    Private Sub L_HOLE_KA()

        ' Grid und Valuelists löschen
        KAANZ.DataSource = Nothing
        ' Clearing the data source and value lists first keeps nothing from an earlier load in the
        ' grid.
        KAANZ.DisplayLayout.ValueLists.Clear()

        Dim odbCMD As New OdbcCommand
        Try
            With odbCMD
                .Parameters.Clear()
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABKOA WHERE FIRMA = ? AND PROJEKT = ? AND GRUPPE = ? ORDER BY NUMMER"

                .Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                .Parameters.Add("GRUPPE", OdbcType.Char).Value = "A"
                .CommandType = CommandType.Text

                daKABKOA.SelectCommand = odbCMD
                dtKABKOA = New DataTable

                daKABKOA.Fill(dtKABKOA)

                If dtKABKOA.Rows.Count = 0 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Kostenarten ungleich '0' gefunden!")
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

            End With

        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
            Exit Sub
        Finally
            If odbCMD Is Nothing = False Then odbCMD.Dispose() : odbCMD = Nothing
        End Try

        '*** neue Felder
        dtKABKOA.Columns.Add("BGA", GetType(String))
        dtKABKOA.Columns.Add("BGN", GetType(String))

        For obj = 0 To dtKABKOA.Rows.Count - 1
            With dtKABKOA.Rows(obj)
                .Item("BGA") = iBS.iBSDec(dtKABKOA.Rows(obj).Item("BGK")).ToString("#0.000000")

                .Item("BGN") = iBS.iBSDec(dtKABKOA.Rows(obj).Item("BGK")).ToString("#0.000000")
            End With
        Next

        Try
            KAANZ.Show()
            ' Binding happens after the extra columns are filled, so the grid shows them from the
            ' start.
            KAANZ.DataSource = dtKABKOA
        Catch ex As Exception
            Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)

        End Try

    End Sub


    Private Sub KAANZ_AfterCellActivate(sender As Object, e As EventArgs) Handles KAANZ.AfterCellActivate
        ' While StartMerker is True the grid handlers do nothing.
        If StartMerker = True Then Exit Sub
        Me.iBS_SetStatusText("BGK Faktor für diese Kostenart")

    End Sub

    Private Sub KAANZ_AfterExitEditMode(sender As Object, e As EventArgs) Handles KAANZ.AfterExitEditMode

        If StartMerker = True Then Exit Sub
        Dim BGN As Decimal = 1
        Select Case KAANZ.ActiveCell.Column.Key
            Case "BGN"
                Try
                    ' Text that CDec cannot convert falls back to 1, which passes the zero check
                    ' below and, with CB_ALL, is written to every row as "1.000000".
                    BGN = CDec(KAANZ.ActiveCell.Value)
                Catch ex As Exception
                    BGN = 1
                End Try
            Case Else
                Exit Sub
        End Select

        ' A zero factor only raises a warning; the cell keeps its value, and L_LESE_KA skips rows
        ' whose BGN is 0.
        If BGN = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Der Faktor darf nicht '0' sein!")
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
        Else
            ' With CB_ALL, the edited value is copied to every row that has a BGN value, the
            ' edited row included.
            If CB_ALL.Checked = True Then
                Try
                    For Each zeile As Infragistics.Win.UltraWinGrid.UltraGridRow In KAANZ.Rows

                        ' Vorbelegung Selektionskriterien
                        If zeile.Cells("BGN").Value = Nothing Then
                            ' nichts tun
                        Else
                            zeile.Cells("BGN").Value = BGN.ToString("#0.000000")

                        End If

                    Next

                Catch ex As Exception
                    Dim objFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False)
                    Exit Sub
                Finally

                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Up, Down and Enter move one cell vertically, Escape calls L_ENDE, and other keys keep their
    ''' default handling.
    ''' </summary>
    Private Sub KAANZ_KeyDown(sender As Object, e As KeyEventArgs) Handles KAANZ.KeyDown
        Select Case e.KeyValue
            Case Keys.Delete
                e.Handled = False
            Case Keys.Up
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Right
                ' nichts tun
            Case Keys.Left
                ' nichts tun
            Case Keys.PageDown
                e.Handled = False
            Case Keys.PageUp
                e.Handled = False
            Case Keys.Home
                e.Handled = False
            Case Keys.Enter
                KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Escape
                L_ENDE()
            Case Keys.End
                ' nichts tun
            Case Keys.IMEConvert
                ' nichts tun
            Case Keys.IMENonconvert
                ' nichts tun
            Case Keys.IMEAccept
                ' nichts tun
            Case Keys.IMEModeChange
                ' nichts tun
            Case Keys.Space
                ' nichts tun
        End Select
        ' After every key the active cell is put back into edit mode so typing goes straight into
        ' it.
        KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
    End Sub

    Private Sub KAANZ_MouseClick(sender As Object, e As MouseEventArgs) Handles KAANZ.MouseClick
        ' A click also enters edit mode directly, so a single click is enough to start editing a
        ' factor.
        KAANZ.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode, False, False)
    End Sub
End Class
