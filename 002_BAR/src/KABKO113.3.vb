' Reconciles costs from a source project (QProjekt) into a target project (ZProjekt). L_KOAB_PR
' walks every row of the ZIANZ target grid and builds that position's OZ key. It looks the key up
' in the source with up to three key variants and calls L_OZ_KOPIEREN, which replaces the target's
' KABTL and KABEKT rows with copies of the source rows. Outcomes are counted and logged in
' dtPROTO, which is written to a per-user text file in TMPDIR and opened in Notepad. Both methods
' share PR_FIRMA, the cnnPGMKAIBS connection, and the daKABTL/dtKABTL and daKABEKT/dtKABEKT
' adapter and table pairs.
Imports System.IO
Imports GL

Partial Friend Class KABKO113
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Entry point of the reconciliation. It stops early with a warning if the projects are equal
    ''' or either grid is empty, and otherwise asks for confirmation first. ANZCOP counts target
    ''' positions that received Teilleistungen, and ANZNOK counts those that did not.
    ''' </summary>
    Private Sub L_KOAB_PR()
        ASKText = ""

        Dim PR5 As String
        Dim PR4 As String
        Dim PR3 As String
        Dim PR2 As String
        Dim PR1 As String

        Dim PR_KPOS As String
        Dim PR_KIND As String

        Dim PR_OZ As String
        Dim ZI_OZ As String
        Dim QU_OZ As String
        Dim QU_OZ2 As String
        Dim PR_OZTEXT As String

        Dim OZ_FOUND As Boolean
        Dim ANZNOK As Integer
        Dim ANZCOP As Integer
        Dim ANZ_TL As Integer

        ' V.0111
        ' Protokoll
        Dim ProtokollPfad As String
        Dim ProtokollWriter As StreamWriter

        ' nur wenn Quelle und Ziel ungleich
        If QProjekt = ZProjekt Then
            ' Each dialog is built from scratch in ASKText through item IDs: T0–T5 are text lines
            ' and B0–B5 are button labels, with empty strings for unused slots. DollarStatus is
            ' reset before ASK() so that a later test reads only this dialog's answer.
            ASKText = ""
            PutItemID(ASKText, "T0", "Quell- und Zielprojekt dürfen nicht identisch sein!") ' H.0027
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
            Exit Sub
        End If

        ' H.0027
        If ZIANZ.Rows.Count = 0 Then  ' H.0027
            ' Without target rows the loop below would do nothing, so the user is told and the
            ' method ends.
            ASKText = ""
            PutItemID(ASKText, "T0", "Es existieren keine Zielpositionen für den Kostenabgleich!") ' H.0027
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
            Exit Sub  ' H.0027
        End If

        ' H.0027
        If QUANZ.Rows.Count = 0 Then  ' H.0027
            ' Without source rows no lookup could succeed, so every target position would end up
            ' in ANZNOK; the run is refused instead.
            ASKText = ""
            PutItemID(ASKText, "T0", "Es existieren keine Quellpositionen für den Kostenabgleich!") ' H.0027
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
            Exit Sub  ' H.0027
        End If

        ' The confirmation offers OK and Abbruch. Nothing has been read or written yet, so
        ' cancelling here leaves both projects untouched.
        ASKText = ""
        PutItemID(ASKText, "T0", "Kostenabgleich: Zielpositionen mit Quellpositionen.") ' H.0027
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Jede Zielposition sucht in dem Quellprojekt 'stufenübergreifend' die Kosten zum Kostenabgleich.") ' H.0027
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "?")
        DollarStatus = 0
        ASK()
        ' DollarStatus 2 ends the method before any deletion or copy takes place.
        If DollarStatus = 2 Then
            Exit Sub
        End If

        ' V.0111
        ' Protokoll aufbauen
        ' Je OZ Kopieren mit Protokolleintrag
        dtPROTO = New DataTable("PROTO")
        ' The log table is recreated on every run, so it only ever holds entries for this run, one
        ' line of text per failed target position.
        dtPROTO.Columns.Add("TEXT", GetType(String))

        OZ_FOUND = False
        ANZNOK = 0
        ANZCOP = 0
        ANZ_TL = 0

        ' The status text, the Refresh call and the wait cursor show progress while the grid loop
        ' runs synchronously on the UI thread.
        iBS_SetStatusText("Kostenabgleich aktiv...")
        Me.Refresh()
        ScrollenAktiv = True
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' Zielcursor die Projektpositionen
        Try

            ' The Try wraps the whole loop, so any exception ends the run at the current row. The
            ' summary and log below still run with the counts reached so far.
            For Each ziRow As Infragistics.Win.UltraWinGrid.UltraGridRow In ZIANZ.Rows
                ' Activating and selecting the row highlights the position being processed, and
                ' both flags are cleared again once the row is done.
                ziRow.Activated = True
                ziRow.Selected = True

                ' The five level cells ST5..ST1 plus POS and IND make up the target position key.
                PR5 = CType(ziRow.Cells("ST5").Value, String)
                PR4 = CType(ziRow.Cells("ST4").Value, String)
                PR3 = CType(ziRow.Cells("ST3").Value, String)
                PR2 = CType(ziRow.Cells("ST2").Value, String)
                PR1 = CType(ziRow.Cells("ST1").Value, String)

                PR_KPOS = CType(ziRow.Cells("POS").Value, String)
                PR_KIND = CType(ziRow.Cells("IND").Value, String)

                ' V.0066
                PR_OZ = ""

                ' PR_OZ is cleared first so that KAS113_RSHIFT builds the key from the level
                ' values alone.
                KAS113_RSHIFT(PR_OZ, "", PR5, PR4, PR3, PR2, PR1, PR_KPOS, PR_KIND)
                ZI_OZ = PR_OZ

                ' nur mit OZ
                If Not PR_KPOS = "" Then

                    ' Rows with an empty POS value are skipped entirely: they are neither copied
                    ' nor counted nor logged.
                    PR_OZTEXT = ""
                    ' diesen Quellpfad nur mit OZ suchen
                    KAS113_LSHIFT(PR_OZ, z_ozst5, z_ozst4, z_ozst3, z_ozst2, z_ozst1, z_ozpos, z_ozind, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, PR_OZTEXT)

                    ' After KAS113_LSHIFT, which also fills PR_OZTEXT for the log, the same value
                    ' in PR_OZ serves as the source lookup key here and as the target key in every
                    ' copy below.
                    QU_OZ = PR_OZ

                    ' V.0066
                    L_OZ_LESEN(QU_OZ, OZ_FOUND)
                    ' First attempt: the source holds a position with exactly the target's key.
                    If OZ_FOUND Then

                        L_OZ_KOPIEREN(QU_OZ, PR_OZ, ANZ_TL)
                        ' A found source position with no KABTL rows leaves the target untouched,
                        ' because L_OZ_KOPIEREN leaves before deleting anything. It is logged and
                        ' counted in ANZNOK rather than ANZCOP.
                        If ANZ_TL = 0 Then
                            drPROTO = dtPROTO.NewRow
                            drPROTO("TEXT") = PR_OZTEXT & "-->" & "Die Quellposition enthält keine Teilleistungen"
                            dtPROTO.Rows.Add(drPROTO)

                            ANZNOK = ANZNOK + 1
                        Else
                            ANZCOP = ANZCOP + 1
                        End If

                    Else
                        ' Second attempt: the key is rebuilt with the third level blanked. The
                        ' target key PR_OZ stays unchanged, so data from the broader source
                        ' position lands on the original target position.
                        PR3 = ""

                        QU_OZ2 = ""

                        ' QU_OZ2 is cleared beforehand for the same reason PR_OZ is cleared before
                        ' the first KAS113_RSHIFT call.
                        KAS113_RSHIFT(QU_OZ2, "", PR5, PR4, PR3, PR2, PR1, PR_KPOS, PR_KIND)

                        L_OZ_LESEN(QU_OZ2, OZ_FOUND)
                        If OZ_FOUND Then

                            L_OZ_KOPIEREN(QU_OZ2, PR_OZ, ANZ_TL)
                            If ANZ_TL = 0 Then
                                drPROTO = dtPROTO.NewRow
                                drPROTO("TEXT") = PR_OZTEXT & "-->" & "Die Quellposition enthält keine Teilleistungen"
                                dtPROTO.Rows.Add(drPROTO)

                                ANZNOK = ANZNOK + 1
                            Else
                                ANZCOP = ANZCOP + 1
                            End If

                        Else
                            ' Third attempt: PR3 is restored from the grid cell because the second
                            ' attempt overwrote it.
                            PR3 = CType(ziRow.Cells("ST3").Value, String)

                            QU_OZ2 = ""

                            ' In this variant the levels slide down two places. PR3 takes the slot
                            ' PR2 normally fills, PR2 takes PR1's slot, and the three upper slots
                            ' are empty.
                            KAS113_RSHIFT(QU_OZ2, "", "", "", "", PR3, PR2, PR_KPOS, PR_KIND)

                            L_OZ_LESEN(QU_OZ2, OZ_FOUND)
                            If OZ_FOUND Then

                                L_OZ_KOPIEREN(QU_OZ2, PR_OZ, ANZ_TL)
                                If ANZ_TL = 0 Then
                                    drPROTO = dtPROTO.NewRow
                                    drPROTO("TEXT") = PR_OZTEXT & "-->" & "Die Quellposition enthält keine Teilleistungen"
                                    dtPROTO.Rows.Add(drPROTO)

                                    ANZNOK = ANZNOK + 1
                                Else
                                    ANZCOP = ANZCOP + 1
                                End If

                            Else
                                ' Info geben Quelle nicht gefunden
                                drPROTO = dtPROTO.NewRow
                                ' Only after all three variants miss does the position get the
                                ' "not found" log line.
                                drPROTO("TEXT") = PR_OZTEXT & "-->" & "Quellposition nicht gefunden"
                                dtPROTO.Rows.Add(drPROTO)
                                ANZNOK = ANZNOK + 1
                            End If
                        End If
                    End If

                End If

                ziRow.Activated = False
                ziRow.Selected = False

                ' The status shows copied and failed counts, for example "Kostenabgleich [12|3']
                ' aktiv..." after 12 copies and 3 failures.
                iBS_SetStatusText("Kostenabgleich [" & CStr(ANZCOP) & "|" & CStr(ANZNOK) & "'] aktiv...")
                Me.Refresh()

            Next
        Catch EX As Exception
            ' Fehlermeldung reports the error with the current stack trace; execution then
            ' continues with the summary.
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, EX, False)
        End Try
        ' The summary's second line reports ANZNOK, which includes both positions with no source
        ' match and source positions without Teilleistungen.
        ASKText = ""
        PutItemID(ASKText, "T0", "'" & CStr(ANZCOP) & "' Positionen wurden abgeglichen.") ' H.0013
        PutItemID(ASKText, "T1", "'" & CStr(ANZNOK) & "' Positionen wurden nicht gefunden.") ' H.0013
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
        '   Aktivitätsanzeige weg
        ScrollenAktiv = False
        ' The wait cursor is reset only after the summary dialog has been closed.
        System.Windows.Forms.Cursor.Current = Cursors.Default

        ' Protokoll ausgeben
        ProtokollPfad = TMPDIR & "\Protokoll_Kostenabgleich_" & AppVar.BENUTZER & ".txt"

        ' Protokolldatei anlegen
        ProtokollWriter = File.CreateText(ProtokollPfad)
        ' File.CreateText overwrites any earlier file at this path, so each user keeps only the
        ' log of their latest run.
        ProtokollWriter.Write("Protokoll Kostenabgleich: " & System.DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
        ' The header reads the project title from the first row of dtKABPRO, so that table must
        ' hold at least one row here.
        ProtokollWriter.Write("Projekt: " & iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim & vbNewLine & vbNewLine)

        For Each drZeile As DataRow In dtPROTO.Rows
            ProtokollWriter.Write(drZeile("TEXT") & vbNewLine)
        Next
        ProtokollWriter.Close()
        ' Notepad is started as a separate process, and this method does not wait for it.
        System.Diagnostics.Process.Start("notepad.exe", ProtokollPfad)

        ' V.0111
        If ANZCOP > 0 Then
            ' Kostenarten Aktualisieren
            Dim instKABZG220 As New KABZG220
            ' KABZG220 only opens when at least one position was copied, because otherwise there
            ' is nothing new to update.
            instKABZG220.ShowInTaskbar = False
            Try
                ' The form is disabled while the modal dialog runs. The Finally block re-enables
                ' it even when the dialog throws.
                Me.Enabled = False
                instKABZG220.ShowDialog()
                instKABZG220.Dispose()
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
                Me.Enabled = True
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Copies the KABTL and KABEKT rows of source position _qoz in QProjekt onto target position
    ''' _zoz in ZProjekt, replacing what the target had. _anzt is ByRef and returns the number of
    ''' KABTL rows copied; it stays 0 whenever the source has none or a step fails.
    ''' </summary>
    Private Sub L_OZ_KOPIEREN(ByVal _qoz As String, ByVal _zoz As String, ByRef _anzt As Integer)

        ' vorhandene TL massiv löschen für Projekt und OZ
        _anzt = 0

        ' A single command object is reused for the select and delete on KABTL, with its text and
        ' parameters reset each time.
        Dim cmdKABTL As New System.Data.Odbc.OdbcCommand
        Dim cmdKABEKT As System.Data.Odbc.OdbcCommand

        ' KABTL _qoz lesen
        Try
            ' The source is read before anything is deleted. Its result is only used to decide
            ' whether any deletion should happen.
            cmdKABTL.Connection = cnnPGMKAIBS
            cmdKABTL.Parameters.Clear()
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = QProjekt
            cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _qoz
            cmdKABTL.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdKABTL
            dtKABTL.Clear()
            dtKABTL = New DataTable()
            ' V.0165
            daKABTL.Fill(dtKABTL)

            ' An empty source ends the method here, so the target's existing rows survive and
            ' _anzt stays 0.
            If dtKABTL.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' KABTL löschen _zoz
        Try
            ' All target KABTL rows of this OZ are deleted, so the copy replaces rather than
            ' merges them.
            cmdKABTL.Connection = cnnPGMKAIBS
            cmdKABTL.Parameters.Clear()
            cmdKABTL.CommandText = "DELETE FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = ZProjekt
            cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _zoz
            cmdKABTL.CommandType = CommandType.Text
            cmdKABTL.ExecuteNonQuery()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        cmdKABEKT = New System.Data.Odbc.OdbcCommand
        Try
            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.Parameters.Clear()
            ' Target KABEKT rows are deleted too, before any KABTL row is copied. If a later step
            ' fails, the target can be left with fewer rows than before.
            cmdKABEKT.CommandText = "DELETE FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = ZProjekt
            cmdKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _zoz
            cmdKABEKT.CommandType = CommandType.Text
            cmdKABEKT.ExecuteNonQuery()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' _anzt is reset again because the source is re-read below.
        _anzt = 0

        ' KABTL _qoz lesen
        Try
            cmdKABTL.Connection = cnnPGMKAIBS
            cmdKABTL.Parameters.Clear()
            ' The source is queried again, and dtKABTL is replaced by a fresh table whose rows are
            ' all Unchanged. Adding new rows to it then leaves only those as Added, for Update to
            ' insert.
            cmdKABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABTL.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABTL.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = QProjekt
            cmdKABTL.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _qoz
            cmdKABTL.CommandType = CommandType.Text
            daKABTL.SelectCommand = cmdKABTL
            dtKABTL.Clear()
            dtKABTL = New DataTable()
            ' V.0165
            daKABTL.Fill(dtKABTL)

            If dtKABTL.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        ' The result is counted before copying: with 4 source rows _anzt becomes 4, and it drops
        ' back to 0 only if an insert fails.
        _anzt = dtKABTL.Rows.Count

        Dim dritem As Integer
        Dim daRow As DataRow

        ' alle gefundenen TL kopieren
        For dritem = 0 To dtKABTL.Rows.Count - 1
            ' The loop limit is fixed when the loop starts. With 4 source rows, for example,
            ' indices 0..3 are visited and the 4 copies appended at 4..7 are never read again.
            Try
                ' New rows are built in the same table that holds the source rows, so they share
                ' its column set. FIRMA, PROJEKT and OZ are overwritten to point at the target.
                daRow = dtKABTL.NewRow()
                daRow("FIRMA") = PR_FIRMA
                daRow("PROJEKT") = ZProjekt
                daRow("OZ") = _zoz
                daRow("NR") = iBSInt(dtKABTL.Rows(dritem).Item("NR"))
                ' ART is cleared and BA set to 0 in each copy; all other columns come from the
                ' source row, with strings trimmed.
                daRow("ART") = ""
                daRow("STAMM") = iBSStr(dtKABTL.Rows(dritem).Item("STAMM").ToString).Trim
                daRow("BEZ") = iBSStr(dtKABTL.Rows(dritem).Item("BEZ").ToString).Trim
                daRow("ME") = iBSStr(dtKABTL.Rows(dritem).Item("ME").ToString).Trim
                daRow("BA") = 0
                daRow("RAF") = iBSStr(dtKABTL.Rows(dritem).Item("RAF")).Trim
                daRow("FAK") = iBSDec(dtKABTL.Rows(dritem).Item("FAK"))
                daRow("RAL") = iBSStr(dtKABTL.Rows(dritem).Item("RAL")).Trim
                daRow("LEI") = iBSDec(dtKABTL.Rows(dritem).Item("LEI"))
                daRow("KOS") = iBSDec(dtKABTL.Rows(dritem).Item("KOS"))
                daRow("STD") = iBSDec(dtKABTL.Rows(dritem).Item("STD"))
                dtKABTL.Rows.Add(daRow)
                Try
                    ' Update writes the rows that are still in Added state, which after a
                    ' successful call is just the row added in this pass. Earlier copies were
                    ' already written.
                    Me.daKABTL.Update(Me.dtKABTL)
                Catch ex As Exception
                    ' On a failed insert, _anzt is set to 0 so the caller logs this position as
                    ' failed. Rows already inserted stay in the target.
                    _anzt = 0
                    Throw
                End Try
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False)
                Exit Sub
            Finally
                If Not cmdKABTL Is Nothing Then cmdKABTL.Dispose()
            End Try
        Next dritem

        ' KABEKT QOZ kopieren
        Try
            ' KABEKT rows are copied only after every KABTL copy has succeeded; an earlier failure
            ' has already left the method.
            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.Parameters.Clear()
            cmdKABEKT.Connection = cnnPGMKAIBS
            cmdKABEKT.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
            cmdKABEKT.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdKABEKT.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = QProjekt
            cmdKABEKT.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = _qoz
            cmdKABEKT.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmdKABEKT
            dtKABEKT.Clear()
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)

            ' A source without KABEKT rows ends the method, but _anzt keeps its KABTL count, so
            ' the caller still counts the position as copied.
            If dtKABEKT.Rows.Count = 0 Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim Fehler As New Fehlermeldung(st, ex, False)
            Exit Sub
        End Try

        ' The same pattern applies as for KABTL: the fixed loop bound skips the appended copies,
        ' FIRMA, PROJEKT and OZ are retargeted, and BA and LINR are reset to 0.
        For dritemEKT As Integer = 0 To dtKABEKT.Rows.Count - 1
            Try
                Dim daRowEKT As DataRow
                daRowEKT = dtKABEKT.NewRow()
                daRowEKT("FIRMA") = PR_FIRMA
                daRowEKT("PROJEKT") = ZProjekt
                daRowEKT("OZ") = _zoz
                daRowEKT("TL") = iBSInt(dtKABEKT.Rows(dritemEKT).Item("TL"))
                daRowEKT("NR") = iBSInt(dtKABEKT.Rows(dritemEKT).Item("NR"))
                daRowEKT("KA") = iBSStr(dtKABEKT.Rows(dritemEKT).Item("KA").ToString).Trim
                daRowEKT("KOS") = iBSDec(dtKABEKT.Rows(dritemEKT).Item("KOS"))
                daRowEKT("STD") = iBSDec(dtKABEKT.Rows(dritemEKT).Item("STD"))
                daRowEKT("ART") = iBSStr(dtKABEKT.Rows(dritemEKT).Item("ART").ToString).Trim
                daRowEKT("STAMM") = iBSStr(dtKABEKT.Rows(dritemEKT).Item("STAMM").ToString).Trim
                daRowEKT("KATALOG") = iBSStr(dtKABEKT.Rows(dritemEKT).Item("KATALOG").ToString).Trim
                daRowEKT("BA") = 0
                daRowEKT("BEZ") = iBSStr(dtKABEKT.Rows(dritemEKT).Item("BEZ").ToString).Trim
                daRowEKT("LINR") = 0
                daRowEKT("ME") = iBSStr(dtKABEKT.Rows(dritemEKT).Item("ME").ToString).Trim
                daRowEKT("RAF") = iBSStr(dtKABEKT.Rows(dritemEKT).Item("RAF").ToString).Trim
                daRowEKT("RAL") = iBSStr(dtKABEKT.Rows(dritemEKT).Item("RAL").ToString).Trim
                daRowEKT("FAK") = iBSDec(dtKABEKT.Rows(dritemEKT).Item("FAK"))
                daRowEKT("LEI") = iBSDec(dtKABEKT.Rows(dritemEKT).Item("LEI"))
                daRowEKT("KOF") = iBSDec(dtKABEKT.Rows(dritemEKT).Item("KOF"))
                dtKABEKT.Rows.Add(daRowEKT)

                Try
                    ' Each pass inserts the one row just added, and a failure zeroes _anzt before
                    ' being rethrown.
                    Me.daKABEKT.Update(Me.dtKABEKT)
                Catch ex As Exception
                    _anzt = 0
                    Throw
                End Try
            Catch ex As Exception
                Dim st As New StackTrace()
                Dim Fehler As New Fehlermeldung(st, ex, False)
                ' Exit For stops the KABEKT copy after the first error, which is reported and not
                ' passed on to the caller.
                Exit For
            Finally
                If Not cmdKABEKT Is Nothing Then cmdKABEKT.Dispose()
            End Try
        Next

    End Sub

End Class
