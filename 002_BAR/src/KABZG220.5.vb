' Handles edits in the ZFANZ surcharge grid and pushes factors into the grid and into the KABKOA
' table. When an edit leaves a KFAK, MLA, ZFAK, BGK, AGK or WUG cell, the handler refuses input on
' surcharge-free cost types (NUMMER equal to tst_ZFREI_01 or tst_ZFREI_02), and on BGK for rows
' with BAU "T", resetting the cell to 1 after an ASK message. If the matching "equal" menu item is
' checked, L_GLEICH copies the new factor to all grid rows and writes it to KABKOA for PR_FIRMA
' and PROJEKT_NR over the shared connection cnnPGMKAIBS. Most accepted edits end with L_RECHNEN.
' ASK works through the shared ASKText and DollarStatus fields.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm



    ''' <summary>
    ''' Copies one factor to every grid row and to all KABKOA rows of the current firm and project.
    ''' Rows whose NUMMER matches either surcharge-free box are left alone in the grid. _art must be
    ''' BGK, AGK, WUG or KFAK; any other value changes no cell, and the update fails on an empty
    ''' command text, which is reported as an error.
    ''' </summary>
    Public Sub L_GLEICH(ByVal _art As String, ByVal _fak As Decimal)
        'Zuschlagsfaktor in die Unterkostenarten übertragen

        'die gleichen (*) Kostenarten in der Unterkosteartenmatrix aktualisieren
        'wird verwendet wen alle Kostenarten den gleichen Faktor haben sollen (z.B.: auf '1')
        Try
            Dim Zeile As UltraGridRow
            For Each Zeile In ZFANZ.Rows
                ' Both sides are trimmed before comparing, so an empty surcharge-free box also
                ' matches every row whose NUMMER is empty, and those rows are skipped.
                If GLModule.iBSStr(Zeile.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_01.Text).Trim Or _
                GLModule.iBSStr(Zeile.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_02.Text).Trim Then
                    'zuschlagsfreie Kostenarten
                Else
                    ' Only the BGK branch looks at the BAU column; AGK, WUG and KFAK are written
                    ' to every row that is not surcharge-free.
                    If _art = "BGK" Then
                        'wenn KA BAU T ist den Fakor nicht buchen
                        Try
                            ' An empty or null BAU counts as not "T", so the factor is set; any
                            ' other error skips the row without setting the factor, and the loop goes on.
                            If GLModule.iBSStr(Zeile.Cells.Item("BAU").Value).Trim = "T" Then
                            Else
                                ' For example, L_GLEICH("BGK", 1.15) sets BGK to 1.15 on a row
                                ' with BAU "" and leaves a row with BAU "T" unchanged.
                                Zeile.Cells.Item("BGK").Value = _fak
                            End If
                        Catch ex As Exception
                        End Try

                    ElseIf _art = "AGK" Then
                        Zeile.Cells.Item("AGK").Value = _fak
                    ElseIf _art = "WUG" Then
                        Zeile.Cells.Item("WUG").Value = _fak
                    ElseIf _art = "KFAK" Then
                        Zeile.Cells.Item("KFAK").Value = _fak
                    End If
                End If
            Next
        Catch ex As Exception
            ' An error here ends the grid loop at that row and is reported, but the database
            ' updates below still run.
            Dim Meldung As New Fehlermeldung(New StackTrace, ex, False)
        Finally
        End Try

        'die neuen globalen Faktoren in die DB-Tabelle (KABKOA) buchen
        'wir kümmern und nur um das erste Select, danach wird auch dieser Zuschlagsfaktor in die DB-Tabelle (KABKOA) gebucht, automatisch!!!!!!!
        Dim cmdDatenverwaltung As New OdbcCommand
        ' This first UPDATE sets the chosen column on every KABKOA row of the firm and project,
        ' including surcharge-free and BAU rows; the later statements narrow that result again.
        Try
            ' The connection must already be open, because ExecuteNonQuery throws on a closed ODBC
            ' connection; that exception is reported by the catch below.
            cmdDatenverwaltung.Connection = cnnPGMKAIBS
            If _art = "BGK" Then
                ' ODBC binds ? markers by position, not by name, so parameters must be added in
                ' marker order: factor, FIRMA, PROJEKT.
                cmdDatenverwaltung.CommandText = "UPDATE KABKOA SET BGK = ? WHERE FIRMA = ? AND PROJEKT = ?"
                cmdDatenverwaltung.Parameters.Add("BGK", OdbcType.Decimal).Value = _fak
            ElseIf _art = "AGK" Then
                cmdDatenverwaltung.CommandText = "UPDATE KABKOA SET AGK = ? WHERE FIRMA = ? AND PROJEKT = ?"
                cmdDatenverwaltung.Parameters.Add("AGK", OdbcType.Decimal).Value = _fak
            ElseIf _art = "WUG" Then
                cmdDatenverwaltung.CommandText = "UPDATE KABKOA SET WUG = ? WHERE FIRMA = ? AND PROJEKT = ?"
                cmdDatenverwaltung.Parameters.Add("WUG", OdbcType.Decimal).Value = _fak
            ElseIf _art = "KFAK" Then
                cmdDatenverwaltung.CommandText = "UPDATE KABKOA SET KFAK = ? WHERE FIRMA = ? AND PROJEKT = ?"
                cmdDatenverwaltung.Parameters.Add("KFAK", OdbcType.Decimal).Value = _fak
            End If
            ' FIRMA and PROJEKT are added after the factor for every _art, so they bind to the
            ' second and third markers.
            cmdDatenverwaltung.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdDatenverwaltung.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmdDatenverwaltung.CommandType = CommandType.Text
            ' No row count is checked, so an update that matches zero rows is not reported.
            cmdDatenverwaltung.ExecuteNonQuery()
        Catch ex As Exception
            Dim Meldung As New Fehlermeldung(New StackTrace, ex, False)

        Finally
            cmdDatenverwaltung.Dispose()
        End Try

        'für BGK (MLA) nochmals einen globalen Faktor (auf 1) buchen, weil es sonst nicht funkt (kann ich mir nicht erklären)
        If _art = "BGK" Then
            ' This runs after the general BGK update, so rows flagged BGK_AUS = "T" end up with
            ' BGK 1 instead of the factor just written.
            Try
                cmdDatenverwaltung.Connection = cnnPGMKAIBS
                ' The parameters must be cleared, because the first statement left three in the
                ' collection and positional binding would otherwise pick up the old values.
                cmdDatenverwaltung.Parameters.Clear()
                cmdDatenverwaltung.CommandText = "UPDATE KABKOA SET BGK = ? WHERE FIRMA = ? AND PROJEKT = ? AND BGK_AUS = ?"
                ' Excluded rows get 1, the same value the edit handler writes back into refused
                ' cells.
                cmdDatenverwaltung.Parameters.Add("BGK", OdbcType.Decimal).Value = 1
                cmdDatenverwaltung.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDatenverwaltung.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                cmdDatenverwaltung.Parameters.Add("BGK_AUS", OdbcType.Char).Value = "T"
                cmdDatenverwaltung.CommandType = CommandType.Text
                cmdDatenverwaltung.ExecuteNonQuery()
            Catch ex As Exception
                Dim Meldung As New Fehlermeldung(New StackTrace, ex, False)

            Finally
                cmdDatenverwaltung.Dispose()
            End Try
        End If

        'die Nummer der zuschlagsfreien Kostenart(en) überspringen
        If GLModule.iBSStr(tst_ZFREI_01.Text).Trim = "" And GLModule.iBSStr(tst_ZFREI_02.Text).Trim = "" Then
            'wenn nur das FAK-Feld in der Ribbon geleert wird
        Else
            ' Surcharge-free rows get BGK, AGK and WUG reset to 1 in KABKOA whatever _art was.
            ' KFAK is not in the SET list, so after L_GLEICH("KFAK", x) those rows keep x.
            Try
                cmdDatenverwaltung.Connection = cnnPGMKAIBS
                cmdDatenverwaltung.Parameters.Clear()
                cmdDatenverwaltung.CommandText = "UPDATE KABKOA SET BGK = ?, AGK = ?, WUG = ? WHERE FIRMA = ? AND PROJEKT = ? AND (NUMMER = ? or NUMMER = ?)"
                cmdDatenverwaltung.Parameters.Add("BGK", OdbcType.Decimal).Value = 1
                cmdDatenverwaltung.Parameters.Add("AGK", OdbcType.Decimal).Value = 1
                cmdDatenverwaltung.Parameters.Add("WUG", OdbcType.Decimal).Value = 1
                cmdDatenverwaltung.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                cmdDatenverwaltung.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                ' Two parameters share the name NUMMER. This works because binding is positional:
                ' the first box fills the first NUMMER marker and the second box fills the second.
                cmdDatenverwaltung.Parameters.Add("NUMMER", OdbcType.Char).Value = GLModule.iBSStr(tst_ZFREI_01.Text).Trim
                cmdDatenverwaltung.Parameters.Add("NUMMER", OdbcType.Char).Value = GLModule.iBSStr(tst_ZFREI_02.Text).Trim
                cmdDatenverwaltung.CommandType = CommandType.Text
                cmdDatenverwaltung.ExecuteNonQuery()
            Catch ex As Exception
                Dim Meldung As New Fehlermeldung(New StackTrace, ex, False)

            Finally
                cmdDatenverwaltung.Dispose()
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Runs whenever any ZFANZ cell leaves edit mode and dispatches on the column key; columns not
    ''' listed in the Select Case cause no action.
    ''' </summary>
    Private Sub ZFANZ_AfterExitEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZFANZ.AfterExitEditMode

        ' While StartMerker is True the handler does nothing, so edits made during that time
        ' trigger no prompt, no L_GLEICH and no L_RECHNEN.
        If StartMerker = True Then Exit Sub
        Try
            ' ActiveCell can be Nothing here; the resulting exception is caught and ends the
            ' handler.
            If ZFANZ.ActiveCell.Column.Key = Nothing Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        ' Rows with an empty KBEZ are ignored in every column.
        If GLModule.iBSStr(ZFANZ.ActiveRow.Cells("KBEZ").Value).Trim = "" Then Exit Sub

        Select Case ZFANZ.ActiveCell.Column.Key

            Case "KFAK"
                'wenn Haker "gleich" gesetzt ist
                If tsm_KFAK.Checked Then
                    ' KFAK has no surcharge-free check. The new value is spread only when tsm_KFAK
                    ' is checked, and L_RECHNEN runs either way.
                    Call L_GLEICH("KFAK", GLModule.iBSDec(ZFANZ.ActiveRow.Cells.Item("KFAK").Value))
                End If
                Call L_RECHNEN()

            Case "MLA"
                ' MLA edits need no checks, only recalculation.
                Call L_RECHNEN()

            Case "ZFAK"
                If GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_01.Text).Trim Or _
            GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_02.Text).Trim Then
                    'zuschlagsfreie Kostenarten
                    ASKText = ""
                    ' ASKText is rebuilt from empty with every key set, so nothing from an earlier
                    ' prompt carries over.
                    PutItemID(ASKText, "T0", "Keine Eingabe möglich, diese Kostenart ist Zuschlagsfrei (-->siehe Optionen-->Zuschlagsfrei)!")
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
                    ' DollarStatus is reset before ASK so that its value afterwards reflects only
                    ' this prompt.
                    DollarStatus = 0
                    Call ASK()
                    ' The refused value is replaced by "1" and the handler exits before L_RECHNEN,
                    ' so a refused entry causes no recalculation.
                    ZFANZ.ActiveRow.Cells.Item("ZFAK").Value = "1"
                    Exit Sub
                End If

                'ist der ZFAK gleich geblieben dann abbrechen
                If iBSDec(ZFANZ.ActiveCell.Value) = ZFAKOriginal Then
                Else

                    'bei eine Null '1' eintragen
                    If iBSDec(ZFANZ.ActiveCell.Value) = 0 Then
                        ' A zero factor becomes 1. Because vZFAK_NEU is read after this line,
                        ' typing 0 passes 1, not 0, to the sub cost types.
                        ZFANZ.ActiveCell.Value = "1"
                    End If

                    'wenn aktuelle Kostenarten-Nummer ist leer dann nur hochrechnen, lesen und rechnen
                    If ZFANZ.ActiveRow.Cells.Item("HKA").Value = "" Then

                        Dim vORIG_KANR As String
                        Dim vZFAK_ANZ As Integer
                        Dim vZFAK_NEU As String
                        Dim vZeile As Integer
                        ' Rows whose HKA equals this row's KNR count as its sub cost types.
                        vORIG_KANR = ZFANZ.ActiveRow.Cells.Item("KNR").Value
                        vZFAK_ANZ = 0
                        vZFAK_NEU = ZFANZ.ActiveCell.Value
                        ' The sub rows are counted first so the question can show how many there
                        ' are.
                        For vZeile = 0 To ZFANZ.Rows.Count - 1
                            If ZFANZ.Rows(vZeile).Cells.Item("HKA").Value = vORIG_KANR Then
                                vZFAK_ANZ = vZFAK_ANZ + 1
                            End If
                        Next
                        ' With no matching sub rows no question appears, and only L_RECHNEN
                        ' follows.
                        If vZFAK_ANZ > 0 Then
                            ASKText = ""
                            ' For example, with three sub rows the question reads '3'
                            ' Unterkostenarten.
                            PutItemID(ASKText, "T0", "Soll dieser Zuschlagsfaktor in die '" & vZFAK_ANZ & "' Unterkostenarten übertragen werden?")
                            PutItemID(ASKText, "T1", "")
                            PutItemID(ASKText, "T2", "")
                            PutItemID(ASKText, "T3", "")
                            PutItemID(ASKText, "T4", "")
                            PutItemID(ASKText, "T5", "")
                            PutItemID(ASKText, "B0", "Ja")
                            PutItemID(ASKText, "B1", "Nein")
                            PutItemID(ASKText, "B2", "")
                            PutItemID(ASKText, "B3", "")
                            PutItemID(ASKText, "B4", "")
                            PutItemID(ASKText, "B5", "")
                            PutItemID(ASKText, "BI", "?")
                            DollarStatus = 0
                            Call ASK()
                            ' Only a DollarStatus of 1 after the Ja/Nein question copies the new
                            ' ZFAK into the sub rows; any other result leaves them unchanged.
                            If DollarStatus = 1 Then
                                For vZeile = 0 To ZFANZ.Rows.Count - 1
                                    If ZFANZ.Rows(vZeile).Cells.Item("HKA").Value = vORIG_KANR Then
                                        ' Each sub row receives the value exactly as read from the
                                        ' active cell after the zero check.
                                        ZFANZ.Rows(vZeile).Cells.Item("ZFAK").Value = vZFAK_NEU
                                    End If
                                Next
                            End If
                        End If
                    End If
                End If


                '!!!hier geht die UFAK-Zuschlags Geschichte los!!!!
                Call L_RECHNEN()

            Case "BGK"
                If GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_01.Text).Trim Or _
            GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_02.Text).Trim Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Eingabe möglich, diese Kostenart ist Zuschlagsfrei (-->siehe Optionen-->Zuschlagsfrei)!")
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
                    Call ASK()
                    ZFANZ.ActiveRow.Cells.Item("BGK").Value = "1"
                    Exit Sub
                ElseIf GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("BAU").Value).Trim = "T" And iBSDec(ZFANZ.ActiveRow.Cells.Item("BGK").Value) <> 1 Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Bei dieser Kostenart kann kein Faktor (BGK) eingegeben werden!")
                    PutItemID(ASKText, "T1", "Diese Kostenart ist von der BGK Ermittlung ausgeschlossen (-->siehe Kostenarten).")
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
                    Call ASK()
                    ZFANZ.ActiveRow.Cells.Item("BGK").Value = "1"
                    Exit Sub
                ElseIf GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("BAU").Value).Trim = "T" Then
                    ' BAU rows never reach L_GLEICH or L_RECHNEN, even with the accepted value 1.
                    Exit Sub
                End If

                'wenn Haker "gleich" gesetzt ist
                If tsm_BGK.Checked Then
                    ' The BGK variant of L_GLEICH also skips BAU rows in the grid and resets
                    ' BGK_AUS rows in KABKOA to 1.
                    Call L_GLEICH("BGK", GLModule.iBSDec(ZFANZ.ActiveRow.Cells.Item("BGK").Value))
                End If
                Call L_RECHNEN()

            Case "AGK"
                ' AGK uses the same surcharge-free check as BGK but has no BAU rule.
                If GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_01.Text).Trim Or _
            GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_02.Text).Trim Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Eingabe möglich, diese Kostenart ist Zuschlagsfrei (-->siehe Optionen-->Zuschlagsfrei)!")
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
                    Call ASK()
                    ZFANZ.ActiveRow.Cells.Item("AGK").Value = "1"
                    Exit Sub
                End If

                'wenn Haker "gleich" gesetzt ist
                If tsm_AGK.Checked Then
                    ' The AGK value is spread only when tsm_AGK is checked; L_RECHNEN runs either
                    ' way.
                    Call L_GLEICH("AGK", GLModule.iBSDec(ZFANZ.ActiveRow.Cells.Item("AGK").Value))
                End If
                Call L_RECHNEN()

            Case "WUG"
                ' WUG follows the same pattern as AGK: surcharge-free rows are refused, and
                ' otherwise the factor is optionally spread, then recalculated.
                If GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_01.Text).Trim Or _
                GLModule.iBSStr(ZFANZ.ActiveRow.Cells.Item("NUMMER").Value).Trim = GLModule.iBSStr(tst_ZFREI_02.Text).Trim Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Eingabe möglich, diese Kostenart ist Zuschlagsfrei (-->siehe Optionen-->Zuschlagsfrei)!")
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
                    Call ASK()
                    ZFANZ.ActiveRow.Cells.Item("WUG").Value = "1"
                    Exit Sub
                End If

                'wenn Haker "gleich" gesetzt ist
                If tsm_WUG.Checked Then
                    ' The WUG value is spread only when tsm_WUG is checked; L_RECHNEN runs either
                    ' way.
                    Call L_GLEICH("WUG", GLModule.iBSDec(ZFANZ.ActiveRow.Cells.Item("WUG").Value))
                End If
                Call L_RECHNEN()

        End Select

    End Sub


End Class
