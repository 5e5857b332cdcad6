' Copies, moves or renumbers the KABMED entries marked in the MEANZ grid from a source project
' into the current project PROJEKT_NR, giving them consecutive target addresses. L_ME_F3 drives
' the run: it asks for the mode and start address, checks that the target address range is free,
' then calls L_ME_KOP once per marked row with ZielAdresse set to that row's target. L_ME_KOP
' reads one source entry by firm, project, OZ and address, clones it with new keys and inserts it
' through daKABMED, reporting success in L_KOP_OK. The methods share form state: ZielAdresse and
' ADRESSE_NEU carry the addresses, DollarStatus carries dialog answers, and daKABMED and dtKABMED
' are refilled by every query. L_QUELLPROJEKT repeats L_ME_KOP's choice of source project, so the
' deletes hit the project the entries were read from.
Imports CYLARIA.ENTW.iBS
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Windows
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinMaskedEdit

Partial Friend Class KABEX310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    '
    ' Systemverbindung
    '
    '
    '    Arbeitsbereiche
    '

    '
    '********************************************************************
    '*    Ansätze kopieren bzw. Verschieben                             *
    '********************************************************************
    '
    Private Sub L_ME_KOP(ByVal _qadr As String, ByVal _art As String)
        '
        DollarStatus = 0
        ' L_KOP_OK is reset before anything else, so every early exit below leaves it False and
        ' L_ME_F3 will not delete the source of an entry that was not copied.
        L_KOP_OK = False
        '
        Dim qpr As String = ""

        ' Copies one entry, given by its address, from the source project into the current project
        ' at ZielAdresse. P_TRE chooses the source project: the reference project, or the project
        ' of the active OZANZ row. The OZ of the active OZANZ row picks the entry, and the copy
        ' gets POSITION_REF as its OZ.
        If Not P_TRE Then
            qpr = iBSStr(OZANZ.ActiveRow.Cells("PRNR").Value).Trim
        Else
            qpr = PROJEKT_REF
        End If
        '
        Dim qpr_neu As String = qpr
        ' The target is always the current project; qpr_neu only holds the source project for the
        ' query.
        Dim pr_neu As String = PROJEKT_NR
        '
        Dim noz As String = iBSStr(OZANZ.ActiveRow.Cells("OZ").Value)
        '
        '
        Dim noz_neu As String = POSITION_REF
        '
        Dim xadr_bis As String = ""
        Dim xadr_von As String = ""

        Dim adnr As Integer = 0
        '
        Dim cmd As New OdbcCommand
        '
        cmd.Parameters.Clear()
        '
        Try
            '
            cmd.Connection = cnnPGMKAIBS
            '
            cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND ADRESSE = ?"
            '
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = qpr_neu
            ' The OZ comes from the active OZANZ row, not from the marked MEANZ row, so a marked
            ' entry filed under a different OZ is reported as missing.
            cmd.Parameters.Add("OZ", OdbcType.Char).Value = noz
            cmd.Parameters.Add("ADRESSE", OdbcType.Char).Value = _qadr
            '
            cmd.CommandType = CommandType.Text
            '
            daKABMED.SelectCommand = cmd
            '
            dtKABMED.Clear()
            ' A new table is built on every fill, so the columns always come from the current
            ' query.
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            ' The command builder derives the INSERT used by daKABMED.Update from this SELECT *.
            ' Fill leaves the loaded row unchanged, so the later Update sends only the added row.
            cbKABMED = New OdbcCommandBuilder(daKABMED)

            ' A missing source entry only warns and returns. DollarStatus is left to ASK, so the
            ' caller goes on with the next row unless it comes back negative.
            If dtKABMED.Rows.Count = 0 Then
                '
                ASKText = ""
                '
                PutItemID(ASKText, "T0", "Der Ansatz '" & _qadr & "' ist nicht vorhanden!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                '
                PutItemID(ASKText, "BI", "W")
                '
                DollarStatus = 0
                '
                ASK()
                '
                Exit Sub
                '
            End If

        Catch ex As Exception
            '
            Dim st As New System.Diagnostics.StackTrace()
            ' A query error is logged through GL.Fehlermeldung and ends this copy without a
            ' dialog. DollarStatus stays 0, so L_ME_F3 goes on with the next marked row.
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            '
            Exit Sub
            '
        Finally
            '
        End Try
        '
        iBS_SetStatusText("Kopiere: " & _qadr & " --> " & ZielAdresse)
        ' Refresh repaints the form so the status text shows while the copy runs.
        Refresh()
        '
        Dim r_m = dtKABMED.Rows(0)
        '
        Dim neu_row = dtKABMED.NewRow()
        '
        Dim col As DataColumn
        '
        For Each col In dtKABMED.Columns
            ' Every column is copied first, so fields that are not overwritten below keep the
            ' source values.
            neu_row(col.ColumnName) = r_m(col.ColumnName)
        Next
        '
        Try
            '
            neu_row("FIRMA") = PR_FIRMA
            ' Only the key columns, the optional BLATT and KTR overrides and MKZ differ from the
            ' source entry. Every other field keeps its cloned value.
            neu_row("PROJEKT") = pr_neu
            neu_row("OZ") = noz_neu
            neu_row("ADRESSE") = ZielAdresse
            ' ADRESSE_NEU is set to the address just used, so L_ADR_PLUS, called by L_ME_F3 after
            ' this returns, advances from it.
            ADRESSE_NEU.Text = ZielAdresse
            '
            Try
                '
                If iBSStr(neu_row("ADRNAE")).Trim <> "" Then
                    '
                    xadr_bis = ZielAdresse
                    '
                    adnr = xadr_bis.Substring(5, 1)
                    ' ADRNAE is rebuilt from the target address with its sixth character, read as
                    ' a digit, plus one: target "0012A0" gives "0012A1". If the address is shorter
                    ' than six characters or that character is not a digit, the exception is
                    ' swallowed and ADRNAE keeps the cloned source value.
                    adnr = adnr + 1
                    '
                    neu_row("ADRNAE") = xadr_bis.Substring(0, 5) & adnr
                    '
                End If
            Catch ex As Exception
            End Try
            '
            Try
                '
                If iBSStr(neu_row("ADRVOR")).Trim <> "" Then
                    '
                    xadr_von = ZielAdresse
                    '
                    adnr = xadr_von.Substring(5, 1)
                    ' ADRVOR works the same way with minus one: target "0012A3" gives "0012A2".
                    adnr = adnr - 1
                    '
                    neu_row("ADRVOR") = xadr_von.Substring(0, 5) & adnr
                    '
                End If
            Catch ex As Exception
            End Try
            '
            If BLATT_NEU.Text <> "" Then neu_row("BLATT") = iBSStr(BLATT_NEU.Text)
            ' An empty BLATT_NEU or KTR_NEU field leaves the source value in place.
            If KTR_NEU.Text <> "" Then neu_row("KTR") = iBSStr(KTR_NEU.Text)
            '
            neu_row("MKZ") = Ziel_MKZ
            '
            dtKABMED.Rows.Add(neu_row)
            '
            Try
                ' A failed insert is logged and shown, but the owner display is still refreshed.
                daKABMED.Update(dtKABMED)
                ' L_KOP_OK turns True only here, after the insert has reached the database.
                L_KOP_OK = True
            Catch ex As Exception
                '
                Dim st As New System.Diagnostics.StackTrace()
                ' After the error dialog, DollarStatus holds whatever ASK returns. A negative
                ' value makes L_ME_F3 stop the whole run.
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                '
                ASKText = ""
                '
                PutItemID(ASKText, "T0", "Fehler beim Kopieren des Ansatzes bei Adresse '" & ZielAdresse & "'!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "")
                PutItemID(ASKText, "T3", "")
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "")
                '
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                '
                PutItemID(ASKText, "BI", "F")
                '
                DollarStatus = 0
                '
                ASK()
                '
            End Try
            '
        Catch ex As Exception
            '
            Dim st As New System.Diagnostics.StackTrace()
            ' An error while the row is being built skips the owner refresh below, unlike a failed
            ' insert.
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            '
            Exit Sub
            '
        Finally
            '
            cmd.Dispose()
            '
        End Try
        '
        Try
            ' If the owner is not a KABME310, the cast fails and the refresh is skipped without
            ' notice.
            CType(Owner, KABME310).L_KABEX310_ANZ()
        Catch ex As Exception
        End Try
        '
    End Sub
    '
    '*********************************************************************
    '*   Funktionen Extra-Menü                                           *
    '*********************************************************************
    '
    Private Sub L_ME_F3()
        '
        Dim verschieben As Boolean = False
        ' verschieben deletes each source entry right after it is copied. umnummerieren copies
        ' each entry to its own source address and asks at the end whether to delete the sources.
        Dim umnummerieren As Boolean = False
        '
        If PROJEKT_NR = PROJEKT_REF Then
            '
            DollarStatus = 1
            '
            GoTo Weiter
            '
        End If
        '
2:
        '
        ASKText = ""
        '
        PutItemID(ASKText, "T0", "Kopieren/Verschieben von Ansätzen in ein anderes Projekt:")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Kopieren ab Adresse: " & ADRESSE_NEU.Text)
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "ACHTUNG: Nach dem Verschieben werden die Quellansätze gelöscht!")
        PutItemID(ASKText, "T5", "")
        '
        PutItemID(ASKText, "B0", "OK, Kopieren")
        ' The answer comes back in DollarStatus. 1 copies, 2 moves, 3 finds a new start address
        ' and shows this dialog again, and 4 keeps each entry's own address.
        PutItemID(ASKText, "B1", "OK, Verschieben")
        PutItemID(ASKText, "B2", "Neue Startadresse ermitteln")
        PutItemID(ASKText, "B3", "OK, Originaladresse beibehalten")
        PutItemID(ASKText, "B4", "Abbruch")
        PutItemID(ASKText, "B5", "")
        '
        PutItemID(ASKText, "BI", "I")
        '
        DollarStatus = 0
        '
        ASK()
        '
        If DollarStatus = 1 Then
            '
            verschieben = False
            '
        ElseIf DollarStatus = 2 Then
            '
            verschieben = True
            '
        ElseIf DollarStatus = 3 Then
            '
            verschieben = False
            '
            Dim cmd As New OdbcCommand
            '
            cmd.Parameters.Clear()
            '
            Try
                '
                cmd.Connection = cnnPGMKAIBS
                '
                cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? ORDER BY ADRESSE DESC"
                '
                cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                ' Every entry of the target project is read, highest address first, to find where
                ' the free addresses begin.
                cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
                '
                cmd.CommandType = CommandType.Text
                '
                daKABMED.SelectCommand = cmd
                '
                dtKABMED = New DataTable
                daKABMED.Fill(dtKABMED)

                ' An empty project starts at "0001A0". The start is not advanced in this case.
                If dtKABMED.Rows.Count = 0 Then
                    '
                    ADRESSE_NEU.Text = "0001A0"
                    '
                End If

            Catch ex As Exception
                '
                Dim st As New System.Diagnostics.StackTrace()
                ' A failed lookup ends the whole command before anything is copied.
                Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                '
                Exit Sub
                '
            Finally
                '
                cmd.Dispose()
                '
            End Try
            '
            If dtKABMED.Rows.Count > 0 Then
                ' The rows are sorted descending, so row 0 holds the highest address.
                ADRESSE_NEU.Text = iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim
            End If
            '
            If dtKABMED.Rows.Count > 0 Then L_ADR_PLUS()
            '
            GoTo 2
            '
        ElseIf DollarStatus = 4 Then
            '
            umnummerieren = True
            '
        Else
            ' Any other answer ends the command without copying anything.
            Exit Sub
        End If
        '
Weiter:
        '
        Dim xadr As String = ADRESSE_NEU.Text
        ' When the current project is the reference project, the dialog is skipped. The run then
        ' copies plainly from ADRESSE_NEU as it stands, with neither move nor renumbering.
        ZielAdresse = ADRESSE_NEU.Text
        '
        Dim m As Integer = 0
        '
        For Each row As UltraGridRow In MEANZ.Rows
            '
            If row.Cells("MAR").Value = True Then
                ' m counts the marked rows. L_ADR_PLUS then runs m - 1 times, so with 3 marked
                ' rows ADRESSE_NEU ends two L_ADR_PLUS steps past the start. With 0 or 1 marked
                ' rows the checked range is the start address alone.
                m = m + 1
            End If
            '
        Next
        '
        '
        Dim i As Integer = 0
        '
        Do While i < m - 1
            '
            L_ADR_PLUS()
            '
            i = i + 1
            '
        Loop
        '
        Dim cmd1 As New OdbcCommand
        '
        Try
            '
            cmd1.Connection = cnnPGMKAIBS
            '
            cmd1.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE >= ?  AND ADRESSE <= ?"

            ' ODBC binds the ? markers by position, not by name. The two ADRESSE parameters must
            ' stay in this order: lower bound first, then upper bound, both inclusive.
            cmd1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd1.Parameters.Add("PROJEKT", OdbcType.Char).Value = PROJEKT_NR
            cmd1.Parameters.Add("ADRESSE", OdbcType.Char).Value = ZielAdresse
            ' The lower bound is the start in ZielAdresse and the upper bound is the advanced
            ' ADRESSE_NEU. Both are passed as character values.
            cmd1.Parameters.Add("ADRESSE", OdbcType.Char).Value = ADRESSE_NEU.Text
            '
            cmd1.CommandType = CommandType.Text
            '
            daKABMED.SelectCommand = cmd1
            '
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            ' No entry is copied if any address in the range is taken. Only the second button
            ' leads back to the address dialog.
            If dtKABMED.Rows.Count > 0 Then
                '
                ASKText = ""
                '
                PutItemID(ASKText, "T0", "Abbruch: In dem zu kopierenden Adressbereich befinden sich bereits '" & dtKABMED.Rows.Count & "' Ansätze!")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", "Startadresse: " & ZielAdresse)
                PutItemID(ASKText, "T3", "Letzte Adresse: " & ADRESSE_NEU.Text)
                PutItemID(ASKText, "T4", "")
                PutItemID(ASKText, "T5", "Hinweis: Es wurde nichts kopiert!")
                '
                PutItemID(ASKText, "B0", "OK")
                PutItemID(ASKText, "B1", "Neueingabe der Startadresse")
                PutItemID(ASKText, "B2", "")
                PutItemID(ASKText, "B3", "")
                PutItemID(ASKText, "B4", "")
                PutItemID(ASKText, "B5", "")
                '
                PutItemID(ASKText, "BI", "I")
                '
                DollarStatus = 0
                '
                ASK()
                '
                If DollarStatus <= 1 Then Exit Sub
                '
                GoTo 2
                '
            End If

        Catch ex As Exception
            '
            Dim st As New System.Diagnostics.StackTrace()
            ' A failed range check ends the command before any copy.
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            '
            Exit Sub
            '
        Finally
            '
            cmd1.Dispose()
            '
        End Try
        '
        ADRESSE_NEU.Text = xadr
        ' The range check moved ADRESSE_NEU forward, so both addresses are reset to the saved
        ' start before copying begins.
        ZielAdresse = ADRESSE_NEU.Text
        '
        '**************************************
        '
        Cursor.Current = Cursors.WaitCursor
        '
        Dim anz As Integer = 0
        Dim row1 As UltraGridRow
        '
        For Each row1 In MEANZ.Rows
            '
            If row1.Cells("MAR").Value = True Then
                ' anz gives L_PB_ANZ its step count, and UPB steps once for each marked row below.
                anz = anz + 1
            End If
            '
        Next
        '---------
        Call L_PB_ANZ("EIN", anz)
        '-------------
        For Each row1 In MEANZ.Rows
            '
            If row1.Cells("MAR").Value = True Then
                '
                UPB.PerformStep()
                '
                If umnummerieren Then
                    ' This keeps the source address as the target address.
                    ZielAdresse = iBSStr(row1.Cells("ADR").Value).Trim
                End If
                '
                Call L_ME_KOP(iBSStr(row1.Cells("ADR").Value).Trim, "")
                '
                If DollarStatus < 0 Then Exit Sub
                '
                If iBSStr(row1.Cells("NAE").Value).Trim = "" Then
                    ' With no NAE value, the next target is the next L_ADR_PLUS address.
                    ' L_ADR_PLUS starts from ADRESSE_NEU, which L_ME_KOP set to the address it
                    ' used once the source entry was found.
                    L_ADR_PLUS()
                    ZielAdresse = ADRESSE_NEU.Text
                Else
                    Dim adnr As Integer
                    ' With an NAE value, only the sixth character is raised as a digit: "0012A0"
                    ' becomes "0012A1". ADRESSE_NEU is not advanced in this case.
                    adnr = iBSInt(ZielAdresse.Substring(5, 1))
                    adnr = adnr + 1
                    ZielAdresse = ZielAdresse.Substring(0, 5) & adnr
                End If
                '***********
                If verschieben AndAlso L_KOP_OK Then
                    '
                    Dim cmdX As New OdbcCommand
                    '
                    Try
                        '
                        cmdX.Connection = cnnPGMKAIBS
                        '
                        cmdX.Parameters.Clear()
                        '
                        cmdX.CommandText = "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"

                        ' Move mode deletes the source entry in the source project as soon as
                        ' it has been copied.
                        cmdX.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                        ' L_QUELLPROJEKT repeats L_ME_KOP's source choice, so the delete runs in
                        ' the project the entry was read from. The delete matches firm, project
                        ' and address only; the OZ used by the read is not part of the condition.
                        cmdX.Parameters.Add("PROJEKT", OdbcType.Char).Value = L_QUELLPROJEKT()
                        cmdX.Parameters.Add("ADRESSE", OdbcType.Char).Value = row1.Cells("ADR").Value
                        '
                        cmdX.CommandType = CommandType.Text
                        '
                        cmdX.ExecuteNonQuery()

                    Catch ex As Exception
                        '
                        Dim st As New System.Diagnostics.StackTrace()
                        ' A failed delete is logged and the loop goes on, and the copied entry
                        ' stays in the target.
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                        '
                    Finally
                        '
                        cmdX.Dispose()
                        '
                    End Try
                    '
                End If
                '
            End If
            '
            row1.Selected = False
            '
            If umnummerieren Then
            Else
                ' In renumber mode the marks stay set, because the closing delete question finds
                ' its rows by MAR.
                row1.Cells("MAR").Value = False
            End If
            '
        Next

        '---------------
        Call L_PB_ANZ("AUS", 0)
        '-----------

        If verschieben Then L_ME_ANZ()
        '
        If umnummerieren Then
            '
            ASKText = ""
            '
            PutItemID(ASKText, "T0", "Sollen die markierten Ansätze aus dem Quellprojekt jetzt gelöscht werden?")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            '
            PutItemID(ASKText, "B0", "Nein")
            PutItemID(ASKText, "B1", "OK")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            '
            PutItemID(ASKText, "BI", "?")
            '
            DollarStatus = 0
            '
            ASK()
            '
            If DollarStatus = 2 Then
                '
                For Each row1 In MEANZ.Rows
                    '
                    If row1.Cells("MAR").Value = True Then
                        '
                        Dim cmdX As New OdbcCommand
                        '
                        Try
                            '
                            cmdX.Connection = cnnPGMKAIBS
                            '
                            cmdX.Parameters.Clear()
                            '
                            cmdX.CommandText = "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"

                            cmdX.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
                            ' Unlike move mode, this delete does not check L_KOP_OK. Every row
                            ' still marked loses its source entry, and errors are dropped without
                            ' a log entry. L_ME_ANZ runs once after the loop.
                            cmdX.Parameters.Add("PROJEKT", OdbcType.Char).Value = L_QUELLPROJEKT()
                            cmdX.Parameters.Add("ADRESSE", OdbcType.Char).Value = iBSStr(row1.Cells("ADR").Value).Trim
                            '
                            cmdX.CommandType = CommandType.Text
                            '
                            cmdX.ExecuteNonQuery()

                        Catch ex As Exception
                        Finally
                            '
                            cmdX.Dispose()
                            '
                        End Try
                        '
                    End If
                    '
                Next
                '
                L_ME_ANZ()
                '
            End If
            '
        End If
        '
        Cursor.Current = Cursors.Default
        '
    End Sub
    '
    Private L_KOP_OK As Boolean = False
    '
    Private Function L_QUELLPROJEKT() As String
        ' The source project must match L_ME_KOP's choice. It is read from the active OZANZ row at
        ' call time, so if the active row changes between copy and delete, the delete points at
        ' another project.
        If Not P_TRE Then
            Return iBSStr(OZANZ.ActiveRow.Cells("PRNR").Value).Trim
        End If
        Return PROJEKT_REF
    End Function
    '
End Class
