' Exports three tables, KASFOR, GLADRES and GLME, into the shared writer sw, one text line per
' database row. Each routine follows the same steps: it reads the whole table through its ODBC
' data adapter, then builds a line per row with PutItemID in the form fields liste, spalte and
' satz, and adds protocol rows to dtPROTO for read errors, empty tables and the final record
' count. While a routine runs it shows the wait cursor and a status text, and it drives the
' progress bar UPB through L_PB_ANZ, first "EIN" with the row count and then "AUS". Nothing here
' opens, flushes or closes sw, so the writer has to be ready before any of these routines is
' called.
Imports GL
Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "L_EXPORT_KASFOR"
    '####################################################################################################
    'L_EXPORT_KASFOR
    '****************************************************************************************************
    Private Sub L_EXPORT_KASFOR()
        ' Refresh repaints the form before the blocking query, so the wait cursor and status text
        ' are visible while the data loads.
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Formelbausteine aktiv...")
        Refresh()

        ' The command is disposed in Finally whether Fill succeeds or not, so it lives only for
        ' this one read even though daKASFOR keeps it as SelectCommand.
        Dim dbCommand As Odbc.OdbcCommand = New Odbc.OdbcCommand                'Command Object für Adapter deklarieren
        dbCommand.Parameters.Clear()
        Try
            ' KASFOR is read over cnnPGMKAIBS, while the other two tables use cnnPGMDBIBS. A data
            ' adapter's Fill opens a closed connection itself and closes it again afterwards.
            dbCommand.Connection = cnnPGMKAIBS
            'Kopfdaten
            dbCommand.CommandText = "SELECT * FROM KASFOR ORDER BY NUMMER"
            dbCommand.CommandType = CommandType.Text
            daKASFOR.SelectCommand = dbCommand
            ' A new DataTable on every call keeps rows from an earlier export out of this one.
            dtKASFOR = New DataTable
            dtKASFOR.Clear()
            daKASFOR.Fill(dtKASFOR)
        Catch ex As Exception
            ' A failed read is only logged and the routine carries on. If the table is left empty,
            ' the check below also logs a no-records entry.
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Export Formelbausteine [KASFOR]: Lesefehler beim Lesen!"
            dtPROTO.Rows.Add(drPROTO)
        Finally
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try

        ' anzeigen
        If dtKASFOR.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow                                            'keine Daten vorhanden, Protokollsatz erzeugen
            drPROTO("TEXT") = "Export Formelbausteine [KASFOR]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Formelbausteine aktiv...")
            Refresh()
            ' The progress bar is sized to the row count, and each row advances it by exactly one
            ' PerformStep.
            L_PB_ANZ("EIN", dtKASFOR.Rows.Count)                                'Prog.-Balken initialisieren
            For index As Integer = 0 To dtKASFOR.Rows.Count - 1
                ' liste starts empty for every row, so each written line is built only from this
                ' row's items.
                liste = ""
                UPB.PerformStep()                                               'PB-Schritt
                For Each c As DataColumn In dtKASFOR.Columns
                    ' The Try wraps each column on its own. A column that throws is left out
                    ' without a message, and the rest of the row is still written.
                    Try
                        spalte = c.ToString                                     'Spaltenbezeichnung
                        ' Only the key column NUMMER is written under the table-qualified name
                        ' "IBS_KASFOR:NUMMER". It is trimmed but its line breaks are not replaced.
                        If spalte = "NUMMER" Then
                            PutItemID(liste, "IBS_KASFOR:NUMMER", iBSStr(dtKASFOR.Rows(index).Item(c)).Trim)
                        Else
                            ' CR LF, CR and LF are replaced, so the record stays on one line.
                            ' For example, "Zeile1" & vbCrLf & "Zeile2" becomes "Zeile1|Zeile2".
                            satz = iBSStr(dtKASFOR.Rows(index).Item(c)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                            PutItemID(liste, spalte, satz)
                        End If
                    Catch ex As Exception
                    End Try
                Next c
                ' A line is written for every row, even when every column failed, which leaves an
                ' empty line.
                sw.WriteLine(liste)
            Next index
            drPROTO = dtPROTO.NewRow                                            'Protokollsatz erzeugen
            ' The logged count is the number of rows read, not the number of columns that were
            ' written without error.
            drPROTO("TEXT") = "Export Formelbausteine mit '" & dtKASFOR.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' This cleanup runs after both branches. It clears the status text, restores the arrow
        ' cursor and hides the progress bar.
        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)                                                      'Prog.-Balken Initialisieren
    End Sub
#End Region

#Region "L_EXPORT_GLADRES"
    '####################################################################################################
    'L_EXPORT_GLADRES
    '****************************************************************************************************
    Private Sub L_EXPORT_GLADRES()
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Adressen aktiv...")
        Refresh()

        Dim dbCommand As Odbc.OdbcCommand = New Odbc.OdbcCommand                'Command Object für Adapter deklarieren
        dbCommand.Parameters.Clear()
        Try
            ' The CB_ALFA checkbox sets only the row order. Checked sorts by NAME1 (name),
            ' unchecked sorts by IDENT, and both branches fill dtGLADRES in the same way.
            If CB_ALFA.Checked Then
                'Kopfdaten
                dbCommand.Connection = cnnPGMDBIBS
                dbCommand.CommandText = "SELECT * FROM GLADRES ORDER BY NAME1"
                dbCommand.CommandType = CommandType.Text
                daGLADRES.SelectCommand = dbCommand
                dtGLADRES = New DataTable
                dtGLADRES.Clear()
                daGLADRES.Fill(dtGLADRES)
            Else
                'Kopfdaten
                dbCommand.Connection = cnnPGMDBIBS
                dbCommand.CommandText = "SELECT * FROM GLADRES ORDER BY IDENT"
                dbCommand.CommandType = CommandType.Text
                daGLADRES.SelectCommand = dbCommand
                dtGLADRES = New DataTable
                dtGLADRES.Clear()
                daGLADRES.Fill(dtGLADRES)
            End If
        Catch ex As Exception
            ' As with KASFOR, a failed Fill is only logged. An empty table then also gets the
            ' no-records message.
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Export Adressen [GLADRES]: Lesefehler beim Lesen!"
            dtPROTO.Rows.Add(drPROTO)
        Finally
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try

        'anzeigen
        If dtGLADRES.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow                                            'keine Daten vorhanden, Protokollsatz erzeugen
            drPROTO("TEXT") = "Export Adressen/Anschriften [GLADRES]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Adressen/Anschriften aktiv...")
            Refresh()
            ' One progress step per address row; for example, 250 rows give 250 steps.
            L_PB_ANZ("EIN", dtGLADRES.Rows.Count)                               'Prog.-Balken initialisieren
            For index As Integer = 0 To dtGLADRES.Rows.Count - 1
                liste = ""
                UPB.PerformStep()                                               'PB-Schritt
                For Each c As DataColumn In dtGLADRES.Columns
                    Try
                        spalte = c.ToString                                     'Spaltenbezeichnung
                        ' IDENT is written as the key "IBS_GLADRES:IDENT" whichever sort order was
                        ' chosen, so lines sorted by NAME1 still carry their IDENT key.
                        If spalte = "IDENT" Then
                            PutItemID(liste, "IBS_GLADRES:IDENT", iBSStr(dtGLADRES.Rows(index).Item(c)).Trim)
                        Else
                            ' CR LF is replaced before the lone CR and LF. Otherwise a CR LF pair
                            ' would become "||" instead of a single "|".
                            satz = iBSStr(dtGLADRES.Rows(index).Item(c)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                            PutItemID(liste, spalte, satz)
                        End If
                    Catch ex As Exception
                    End Try
                Next c
                ' Each address row becomes exactly one line in sw, in the order chosen above.
                sw.WriteLine(liste)
            Next index
            drPROTO = dtPROTO.NewRow                                            'Protokollsatz erzeugen
            ' The record count goes into dtPROTO after all lines have been written.
            drPROTO("TEXT") = "Export Adressen/Anschriften mit '" & dtGLADRES.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)                                                      'Prog.-Balken Initialisieren
    End Sub
#End Region

#Region "L_EXPORT_GLME"
    '####################################################################################################
    'L_EXPORT_GLME
    '****************************************************************************************************
    Private Sub L_EXPORT_GLME()
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Mengeneinheiten aktiv...")
        Refresh()

        Dim dbCommand As Odbc.OdbcCommand = New Odbc.OdbcCommand                'Command Object für Adapter deklarieren
        dbCommand.Parameters.Clear()
        Try
            'Kopfdaten
            dbCommand.Connection = cnnPGMDBIBS
            ' GLME is sorted by KZ_ME, but below only FIRMA gets the qualified key name, so KZ_ME
            ' is written under its plain column name.
            dbCommand.CommandText = "SELECT * FROM GLME ORDER BY KZ_ME"
            dbCommand.CommandType = CommandType.Text
            daGLME.SelectCommand = dbCommand
            dtGLME = New DataTable
            dtGLME.Clear()
            ' The fresh dtGLME from the line above is filled here, so units from a previous run
            ' are not carried over.
            daGLME.Fill(dtGLME)
        Catch ex As Exception
            ' A read error is logged to dtPROTO and the routine continues with whatever dtGLME
            ' holds.
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Export Mengeneinheiten [GLME]: Lesefehler beim Lesen!"
            dtPROTO.Rows.Add(drPROTO)
        Finally
            If Not dbCommand Is Nothing Then
                dbCommand.Dispose()
            End If
        End Try

        'anzeigen
        If dtGLME.Rows.Count = 0 Then
            drPROTO = dtPROTO.NewRow                                            'keine Daten vorhanden, Protokollsatz erzeugen
            drPROTO("TEXT") = "Export Mengeneinheiten [GLME]: Keine Datensätze vorhanden."
            dtPROTO.Rows.Add(drPROTO)
        Else
            iBS_SetStatusText("Export Mengeneinheiten aktiv...")
            Refresh()
            L_PB_ANZ("EIN", dtGLME.Rows.Count)                                  'Prog.-Balken initialisieren
            For index As Integer = 0 To dtGLME.Rows.Count - 1
                liste = ""
                UPB.PerformStep()                                               'PB-Schritt
                For Each c As DataColumn In dtGLME.Columns
                    Try
                        spalte = c.ToString                                     'Spaltenbezeichnung
                        ' FIRMA is written as "IBS_GLME:FIRMA" and trimmed, without line-break
                        ' replacement; every other column goes through the replacement below.
                        If spalte = "FIRMA" Then
                            PutItemID(liste, "IBS_GLME:FIRMA", iBSStr(dtGLME.Rows(index).Item(c)).Trim)
                        Else
                            satz = iBSStr(dtGLME.Rows(index).Item(c)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                            PutItemID(liste, spalte, satz)
                        End If
                    Catch ex As Exception
                    End Try
                Next c
                ' The line is written even if some columns were skipped by the empty Catch.
                sw.WriteLine(liste)
            Next index
            drPROTO = dtPROTO.NewRow                                            'Protokollsatz erzeugen
            drPROTO("TEXT") = "Export Mengeneinheiten mit '" & dtGLME.Rows.Count & "' Datensätzen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        ' The progress bar is switched off with "AUS" and a count of 0, ready for the next export
        ' to set it up again with "EIN".
        L_PB_ANZ("AUS", 0)                                                      'Prog.-Balken Initialisieren
    End Sub
#End Region

End Class
