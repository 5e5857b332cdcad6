' Shifts the address ident numbers stored in one project's records by a fixed offset, table by
' table, and logs every change in a protocol table. L_ADDI loads the project's rows from nine
' tables through the class-level ODBC connection and data adapters, adds ADDIDENT to each positive
' reference column, and writes each table back with its adapter's Update. Each adjusted value and
' each failed save appends a line to dtPROTO and raises AnzahlHinweise, both of which are class
' state. PR_FIRMA, Projekt_aktuell and ADDIDENT must be set, and dtPROTO must exist, before the
' call. Tables are handled one after another and independently, so a failure in one table does not
' stop the later ones or undo the saves to earlier ones.
Imports Aloaha_ZUGFeRD
Imports System.Data.SqlClient
Imports Ionic.Zip
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.Printing
Imports System.Data.SqlTypes
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Documents.Excel
Imports System.ComponentModel.Design
Imports Infragistics.Win.Misc
Imports System.Drawing.Design
Imports GL
Imports System.Data.Odbc
Imports System.Drawing.Imaging

Partial Friend Class ARCHIV
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "===========================================LÖSCHEN von Projekten==================================================================="
    ''' <summary>
    ''' Works through KABPRO, KABPRI, KABPRN, KABKTR, KABPOT, KABEKT, KABMED, KABGOZ and KABBIE in
    ''' that order, each with the same pattern: select the project's rows, add the offset in memory,
    ''' save through the adapter, and write protocol lines. It returns nothing, so the outcome shows
    ''' only in the database, in dtPROTO and in AnzahlHinweise.
    ''' </summary>
    Private Sub L_ADDI()

        '=====================================================================================
        Dim ergebnis As Integer = 0
        ' A single command object serves all nine tables; each block sets its connection, SQL text
        ' and parameters again before use.
        Dim cmd As New OdbcCommand
        ' ODBC binds the ? placeholders by the order in which parameters were added, not by their
        ' names. Clearing first makes sure only the two values added below fill the placeholders.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
            ' The parameter names are only labels. The order FIRMA, then NUMMER, must match the
            ' order of the placeholders in the SQL.
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("NUMMER", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            ' Setting the adapter's SelectCommand makes Fill run this query. The same adapter is
            ' then used for Update.
            daKABPRO.SelectCommand = cmd
            ' A new DataTable on every call keeps rows from an earlier project or run out of the
            ' table. Update then sees only the rows loaded here.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            ' If the project has no KABPRO row, nothing is changed and no protocol line is written
            ' for this table.
            If dtKABPRO.Rows.Count > 0 Then
                ' KABPRO is selected by company and project number, and only its first row is
                ' adjusted. A DBNull in the column makes the Integer conversion throw; the outer
                ' Catch then reports it, and nothing in this table is saved.
                ergebnis = dtKABPRO.Rows(0)("BAUHERR1")
                ' Values of zero or below are left unchanged and are not logged. Example: BAUHERR1
                ' = 120 and ADDIDENT = 5000 give 5120.
                If ergebnis > 0 Then
                    dtKABPRO.Rows(0)("BAUHERR1") += ADDIDENT
                    drPROTO = dtPROTO.NewRow
                    ' With the numbers above, the text reads " ***Tabelle KABPRO.BAUHERR1: 120 +
                    ' 5000 = 5120". The new value is read back from the row after the addition.
                    drPROTO.Item("TEXT") = " ***Tabelle KABPRO.BAUHERR1: " & ergebnis & " + " & ADDIDENT & " = " & dtKABPRO.Rows(0)("BAUHERR1")
                    dtPROTO.Rows.Add(drPROTO)
                    ' AnzahlHinweise counts protocol lines, whether they record an adjustment or
                    ' an error.
                    AnzahlHinweise += 1
                End If
                ' BAUHERR2 and BIETER below follow the same positive-value rule. Each column is
                ' checked on its own, so the row can produce zero to three protocol lines.
                ergebnis = dtKABPRO.Rows(0)("BAUHERR2")
                If ergebnis > 0 Then
                    dtKABPRO.Rows(0)("BAUHERR2") += ADDIDENT
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Tabelle KABPRO.BAUHERR2: " & ergebnis & " + " & ADDIDENT & " = " & dtKABPRO.Rows(0)("BAUHERR2")
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End If
                ergebnis = dtKABPRO.Rows(0)("BIETER")
                If ergebnis > 0 Then
                    dtKABPRO.Rows(0)("BIETER") += ADDIDENT
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Tabelle KABPRO.BIETER : " & ergebnis & " + " & ADDIDENT & " = " & dtKABPRO.Rows(0)("BIETER")
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End If
                Try
                    ' Update sends only the rows whose state changed to Modified through the
                    ' additions above. If no column was positive, there is nothing to write.
                    daKABPRO.Update(dtKABPRO)
                Catch ex As Exception
                    ' The error is reported through GL.Fehlermeldung. The created instance is not
                    ' used afterwards.
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    ' This protocol line names the table, the offset and the project, so the user
                    ' can see which table's save failed. The method then goes on with the next
                    ' table.
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABPRO) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            ' Failures while loading or converting a value end up here. They are reported but add
            ' no protocol line and do not raise AnzahlHinweise, so the protocol alone does not
            ' reveal them.
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try

        ' From here on, the tables are selected by the PROJEKT column and every loaded row is
        ' processed, not only the first.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRI WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            daKABPRI.SelectCommand = cmd
            dtKABPRI = New DataTable
            daKABPRI.Fill(dtKABPRI)
            If dtKABPRI.Rows.Count > 0 Then
                ' Each Bieterliste row carries one ADRESSE reference, which gets the offset if it
                ' is positive.
                For x = 0 To dtKABPRI.Rows.Count - 1
                    ' Example: ADRESSE = 42 with ADDIDENT = 5000 becomes 5042. An ADRESSE of 0
                    ' stays 0 and is not logged.
                    ergebnis = dtKABPRI.Rows(x)("ADRESSE")
                    If ergebnis > 0 Then
                        dtKABPRI.Rows(x)("ADRESSE") += ADDIDENT
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = " ***Tabelle KABPRI.ADRESSE (=Bieterliste): " & ergebnis & " + " & ADDIDENT & " = " & dtKABPRI.Rows(x)("ADRESSE")
                        dtPROTO.Rows.Add(drPROTO)
                        AnzahlHinweise += 1
                    End If
                Next
                Try
                    ' All rows changed in the loop are saved in one Update call. A failure is
                    ' logged once for the table, not once per row.
                    daKABPRI.Update(dtKABPRI)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABPRI) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try

        ' Project texts in KABPRN are handled the same way as KABPRI, again adjusting the ADRESSE
        ' column.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPRN WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            daKABPRN.SelectCommand = cmd
            dtKABPRN = New DataTable
            daKABPRN.Fill(dtKABPRN)
            If dtKABPRN.Rows.Count > 0 Then
                ' The positive check per row means rows without an address reference stay
                ' untouched and add no protocol line.
                For x = 0 To dtKABPRN.Rows.Count - 1
                    ergebnis = dtKABPRN.Rows(x)("ADRESSE")
                    If ergebnis > 0 Then
                        dtKABPRN.Rows(x)("ADRESSE") += ADDIDENT
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = " ***Tabelle KABPRN.ADRESSE (=Projekttexte): " & ergebnis & " + " & ADDIDENT & " = " & dtKABPRN.Rows(x)("ADRESSE")
                        dtPROTO.Rows.Add(drPROTO)
                        AnzahlHinweise += 1
                    End If
                Next
                Try
                    daKABPRN.Update(dtKABPRN)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABPRN) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try

        ' In KABKTR, the offset applies to the AG column of every cost-bearer row of the project.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABKTR WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            daKABKTR.SelectCommand = cmd
            dtKABKTR = New DataTable
            daKABKTR.Fill(dtKABKTR)
            If dtKABKTR.Rows.Count > 0 Then
                For x = 0 To dtKABKTR.Rows.Count - 1
                    ergebnis = dtKABKTR.Rows(x)("AG")
                    ' Example: AG = 300 and ADDIDENT = 5000 give 5300. A DBNull AG throws during
                    ' the conversion to ergebnis and skips the whole table through the outer
                    ' Catch.
                    If ergebnis > 0 Then
                        dtKABKTR.Rows(x)("AG") += ADDIDENT
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = " ***Tabelle KABKTR.AG (=Projektkostenträger): " & ergebnis & " + " & ADDIDENT & " = " & dtKABKTR.Rows(x)("AG")
                        dtPROTO.Rows.Add(drPROTO)
                        AnzahlHinweise += 1
                    End If
                Next
                Try
                    daKABKTR.Update(dtKABKTR)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABKTR) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try

        ' In KABPOT, the column that gets the offset is IDENT.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABPOT WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            daKABPOT.SelectCommand = cmd
            dtKABPOT = New DataTable
            daKABPOT.Fill(dtKABPOT)
            If dtKABPOT.Rows.Count > 0 Then
                For x = 0 To dtKABPOT.Rows.Count - 1
                    ergebnis = dtKABPOT.Rows(x)("IDENT")
                    ' Only positive IDENT values are shifted and logged; zero stays zero.
                    If ergebnis > 0 Then
                        dtKABPOT.Rows(x)("IDENT") += ADDIDENT
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = " ***Tabelle KABPOT.IDENT (=Projekttextergänzungen): " & ergebnis & " + " & ADDIDENT & " = " & dtKABPOT.Rows(x)("IDENT")
                        dtPROTO.Rows.Add(drPROTO)
                        AnzahlHinweise += 1
                    End If
                Next
                Try
                    daKABPOT.Update(dtKABPOT)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABPOT) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try

        ' Here the filter LINR > 0 sits in the SQL, so only rows with a positive LINR are loaded.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND LINR > 0"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            daKABEKT.SelectCommand = cmd
            dtKABEKT = New DataTable
            daKABEKT.Fill(dtKABEKT)
            If dtKABEKT.Rows.Count > 0 Then
                ' Because the query already excludes non-positive LINR, the loop adds the offset
                ' to every loaded row without its own check, and each row gets a protocol line.
                For x = 0 To dtKABEKT.Rows.Count - 1
                    ' Example: LINR = 7 and ADDIDENT = 1000 give 1007, logged as "7 + 1000 =
                    ' 1007".
                    ergebnis = dtKABEKT.Rows(x)("LINR")
                    dtKABEKT.Rows(x)("LINR") += ADDIDENT
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Tabelle KABEKT.LINR (=EKT): " & ergebnis & " + " & ADDIDENT & " = " & dtKABEKT.Rows(x)("LINR")
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                Next
                Try
                    daKABEKT.Update(dtKABEKT)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABEKT) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try

        ' KABMED uses the same SQL-side filter LINR > 0 as KABEKT, so the loop below again adjusts
        ' and logs every loaded row.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND LINR > 0"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            daKABMED.SelectCommand = cmd
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)
            If dtKABMED.Rows.Count > 0 Then
                For x = 0 To dtKABMED.Rows.Count - 1
                    ergebnis = dtKABMED.Rows(x)("LINR")
                    ' Each loaded row gets a protocol line here, so AnzahlHinweise rises by the
                    ' number of rows selected.
                    dtKABMED.Rows(x)("LINR") += ADDIDENT
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Tabelle KABMED.LINR (=Mengenermittlung): " & ergebnis & " + " & ADDIDENT & " = " & dtKABMED.Rows(x)("LINR")
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                Next
                Try
                    daKABMED.Update(dtKABMED)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABMED) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try

        ' In KABGOZ, the column that gets the offset is SUB, with the same positive-value check in
        ' the loop.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABGOZ WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            daKABGOZ.SelectCommand = cmd
            dtKABGOZ = New DataTable
            daKABGOZ.Fill(dtKABGOZ)
            If dtKABGOZ.Rows.Count > 0 Then
                For x = 0 To dtKABGOZ.Rows.Count - 1
                    ergebnis = dtKABGOZ.Rows(x)("SUB")
                    ' Example: SUB = 15 and ADDIDENT = 5000 give 5015. Rows with SUB of 0 or less
                    ' are not changed.
                    If ergebnis > 0 Then
                        dtKABGOZ.Rows(x)("SUB") += ADDIDENT
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = " ***Tabelle KABGOZ.SUB (=Ausschreibung): " & ergebnis & " + " & ADDIDENT & " = " & dtKABGOZ.Rows(x)("SUB")
                        dtPROTO.Rows.Add(drPROTO)
                        AnzahlHinweise += 1
                    End If
                Next
                Try
                    daKABGOZ.Update(dtKABGOZ)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABGOZ) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try

        ' KABBIE is the last table. Its BIETER column gets the offset under the positive-value
        ' rule.
        cmd.Parameters.Clear()
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KABBIE WHERE FIRMA = ? AND PROJEKT = ?"
            cmd.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmd.Parameters.Add("PROJEKT", OdbcType.Char).Value = Projekt_aktuell
            cmd.CommandType = CommandType.Text
            daKABBIE.SelectCommand = cmd
            dtKABBIE = New DataTable
            daKABBIE.Fill(dtKABBIE)
            If dtKABBIE.Rows.Count > 0 Then
                For x = 0 To dtKABBIE.Rows.Count - 1
                    ' BIETER in KABBIE and BIETER in KABPRO are shifted by the same ADDIDENT
                    ' within one call, so both hold the same value afterwards whenever they held
                    ' the same value before.
                    ergebnis = dtKABBIE.Rows(x)("BIETER")
                    If ergebnis > 0 Then
                        dtKABBIE.Rows(x)("BIETER") += ADDIDENT
                        drPROTO = dtPROTO.NewRow
                        drPROTO.Item("TEXT") = " ***Tabelle KABBIE.BIETER (=Bieter): " & ergebnis & " + " & ADDIDENT & " = " & dtKABBIE.Rows(x)("BIETER")
                        dtPROTO.Rows.Add(drPROTO)
                        AnzahlHinweise += 1
                    End If
                Next
                Try
                    ' After this save, or its logged failure, the method ends. No summary line is
                    ' added, so the protocol holds only the per-value and per-table lines written
                    ' above.
                    daKABBIE.Update(dtKABBIE)
                Catch ex As Exception
                    Dim st As New StackTrace(True)
                    Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
                    drPROTO = dtPROTO.NewRow
                    drPROTO.Item("TEXT") = " ***Fehler beim Addieren der Adressidentnummer (KABBIE) '" & ADDIDENT & "' im Projekt '" & Projekt_aktuell & "'!)"
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlHinweise += 1
                End Try
            End If
        Catch ex As Exception
            Dim st As New StackTrace(True)
            Dim neu As GL.Fehlermeldung = New GL.Fehlermeldung(st, ex, False, "")
        Finally
            cmd?.Dispose()
        End Try
        '=====================================================================================
    End Sub
#End Region

End Class
