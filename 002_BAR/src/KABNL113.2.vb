' Renumbers the LV positions of a project in the order of the OZANZ grid, after the project has
' been archived. L_NEU first asks the user to confirm and runs the ARCHIV dialog. It then parks
' all of the project's rows in ten tables under firm 999 by rewriting their FIRMA column. Next it
' walks the grid rows and moves each heading back to PR_FIRMA under its new OZ, together with the
' KABPOS positions beneath it, which are renumbered in steps of SW_P. A final sweep returns every
' leftover 999 row unchanged, and a protocol collected in dtPROTO is written to TMPDIR and opened
' in Notepad.
Imports System.IO
Imports System.Drawing.Color
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports GL

Partial Friend Class KABNL113
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "LV Neuaufbau"
    ''' <summary>
    ''' Runs the whole rebuild in one pass, in this order: archive-directory check, confirmation,
    ''' archive dialog, parking under 999, renumbering per grid row, final sweep, summary message,
    ''' protocol file, closing the form. The ordering keeps old and new numbers apart. Each UPDATE
    ''' selects on FIRMA 999 and sets FIRMA to PR_FIRMA together with the new OZ, so a rewritten row
    ''' can never collide with, or be picked up again as, a row that still carries its old OZ.
    ''' </summary>
    Private Sub L_NEU()

        ' VST and NST receive the display forms of the old and new OZ from KAS113_LSHIFT. They are
        ' used only to build protocol lines.
        Dim VST As String = ""
        Dim NST As String = ""
        ' ARZ is the running number of the archive file name and starts at 1; ARD holds the
        ' archive path without the .zip extension.
        Dim ARZ As Integer = 1
        Dim ARD As String = ""
        Dim f As ARCHIV
        Dim iEX As Integer
        ' DA_CMD runs the DELETE statements that clear firm 999; DU_CMD runs every UPDATE and also
        ' the SELECT of the positions. Both are reused again and again, with their parameters
        ' cleared before each new statement.
        Dim DA_CMD As Odbc.OdbcCommand                                  'DATENÜBERTRAGUNG
        Dim DU_CMD As Odbc.OdbcCommand                                  'DATENÜBERTRAGUNG
        Dim M1 As GL.Fehlermeldung
        ' Writer and file name for the text protocol that is produced from dtPROTO at the end.
        Dim PROTO_NEU_ZIEL As StreamWriter
        Dim PROTO_NEU_ZIELDAT As String                                 'SCHREIBEN

        ' nOZST1 to nOZST5 hold the five original OZ levels of the current grid row, each as a
        ' right-aligned three-character segment; three blanks mean an empty level.
        Dim nOZST1 As String = "   "
        Dim nOZST2 As String = "   "
        Dim nOZST3 As String = "   "
        Dim nOZST4 As String = "   "
        Dim nOZST5 As String = "   "

        ' Scratch value for an original level after its leading zeros have been removed.
        Dim tUPD As String = ""

        ' Without a configured archive directory no backup can be made. The user only gets a
        ' notice, and the method ends before any data is touched; the button pressed in that
        ' notice is not evaluated.
        If ArchivVerzeichnis = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die LV Positionen können nicht neu strukturiert werden, da das Archivverzeichnis nicht vorhanden ist!")
            PutItemID(ASKText, "T1", "(Programme-->Einstellungen-->Globaldaten-->Archivverzeichnis)")
            PutItemID(ASKText, "T2", "")
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "")
            PutItemID(ASKText, "T5", "")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "Abbruch")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "!")
            ' DollarStatus is reset before every ASK call, because the code reads the button
            ' choice from it afterwards.
            DollarStatus = 0
            ASK()                                                       'FRAGE ANZEIGEN
            Exit Sub
        End If

        ' F8 flashes in F8Farbe for about 100 ms. The Refresh makes the colour actually paint
        ' before the thread sleeps, and the button is then set to F8_FARBE_H.
        F8.BackColor = F8Farbe
        Me.Refresh()
        Threading.Thread.Sleep(100)
        F8.BackColor = F8_FARBE_H

        '################################################################
        '################ ARCHIV (BACKUP) ANLEGEN #######################
        '################################################################

        ARZ = 1
        ' The archive name is the archive directory, the project number, "_" and a three-digit
        ' counter. For project 4711 and counter 1 that gives "...\4711_001", and the separator is
        ' added only when the directory does not already end with a backslash.
        ARD = ""
        If ArchivVerzeichnis.Length > 0 Then
            If ArchivVerzeichnis.Substring(ArchivVerzeichnis.Length - 1, 1) = "\" Then
                ARD = ArchivVerzeichnis & PROJEKT_NR & "_" & ARZ.ToString("000")
            Else
                ARD = ArchivVerzeichnis & "\" & PROJEKT_NR & "_" & ARZ.ToString("000")
            End If
        End If


        ' The counter rises until no matching .zip exists. With 4711_001.zip and 4711_002.zip
        ' already present, the target becomes 4711_003, so no earlier archive is overwritten.
        Do Until Not File.Exists(ARD & ".zip")
            ARZ = ARZ + 1
            ARD = ArchivVerzeichnis & "\" & PROJEKT_NR & "_" & ARZ.ToString("000")
        Loop
        ASKText = ""
        PutItemID(ASKText, "T0", "Die LV Positionen werden jetzt mit der neu strukturierten Reihenfolge aufgebaut!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "Aus Sicherheitsgründen wird das Projekt jetzt zuerst archiviert!")
        PutItemID(ASKText, "T3", "Archivierung nach: " & ARD)
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Abbruch")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "!")
        ' The confirmation shows the target path. After ASK, only a DollarStatus above 1 counts as
        ' cancel; a value of 0 or 1 lets the rebuild go ahead.
        DollarStatus = 0
        ASK()                                                           'FRAGE ANZEIGEN
        If DollarStatus > 1 Then                                        'NEIN ?
            Exit Sub
        End If

        ' The ARCHIV form receives the project number, the target path without extension, the
        ' archive kind "X" and the four CB_ flags before it is shown.
        f = New ARCHIV
        f.ShowInTaskbar = False
        f.PRO_NR = PROJEKT_NR
        f.AR_DAT = ARD
        f.AR_ART = "X"
        f.CB_KAL = True                                                 'KALKUL NICHT ARCHIVIEREN
        f.CB_MAS = True                                                 'MASEN NICHT ARCHIVIEREN
        f.CB_AUS = True                                                 'AUSSCHREIBUNG NICHT ARCHIVIEREN
        f.CB_ADR = True                                                 'ADRESSEN ARCHIVIEREN
        Try
            ' The form stays disabled while the modal archive dialog runs; the Finally block
            ' enables it again on both the normal path and the failing path.
            Me.Enabled = False
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            ' If the archive dialog throws, the error is reported through GL.Fehlermeldung and the
            ' method ends before any row is moved to 999.
            M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Exit Sub
        Finally
            Me.Enabled = True
        End Try


        '################################################################
        '################ DATENÜBERTRAGUNG '999' ########################
        '################################################################

        dtPROTO = New DataTable("PROTO")
        ' dtPROTO and drPROTO are class fields rather than locals. Each protocol line is one row
        ' in the single TEXT column, and the rows are written to the file in the order they were
        ' added.
        dtPROTO.Columns.Add("TEXT", GetType(String))
        'ERST MAL SICHER WEG MIT DEM KRAMS

        L_LOE_999()

        ' The status text and the Refresh make the transfer phase visible, since the following
        ' database work runs on the UI thread.
        Me.iBS_SetStatusText("Datentransfer nach Firma '999' aktiv...")
        Me.Refresh()

        iEX = 0
        Dim iEX2 As Integer = 0

        DA_CMD = New Odbc.OdbcCommand
        Try
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            ' Rows already under firm 999 for this project are removed first. After the following
            ' UPDATE, the 999 rows are then exactly the project's current rows. An exception from
            ' this DELETE is caught and the run continues.
            DA_CMD.CommandText = "DELETE KABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try


        DU_CMD = New Odbc.OdbcCommand
        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            ' ODBC binds parameters by position to the ? marks. The first FIRMA parameter is the
            ' new value 999, the second is the current firm PR_FIRMA, and the third is the
            ' project.
            DU_CMD.CommandText = "UPDATE KABPOS SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            ' iEX takes the number of rows moved to 999 for the current table and is overwritten
            ' by each later table.
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
            M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        ' The KABPOS line is always written, even for zero rows. With 42 moved rows the count is
        ' printed as "0042".
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "KABPOS : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
        dtPROTO.Rows.Add(drPROTO)

        'OLD-LV =>>> NEUAUFBAU
        Try
            ' DA_CMD is reused for each table. Parameters.Clear is needed so the two new
            ' parameters do not pile up behind those of the previous statement.
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE OKABPOS WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE OKABPOS SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        ' For the tables after KABPOS, a protocol line appears only when the UPDATE reported rows,
        ' so empty tables leave no trace in the protocol.
        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "OKABPOS: Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' KABPON is parked the same way: first its old 999 rows are deleted, then the project's
        ' rows are moved from PR_FIRMA to 999.
        Try
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE KABPON WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE KABPON SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "KABPON : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' KABPOT follows the same delete-then-move pair.
        Try
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE KABPOT WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE KABPOT SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "KABPOT : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' KABPOV follows the same delete-then-move pair.
        Try
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE KABPOV WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE KABPOV SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "KABPOV : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If


        '=================================================================================

        Try
            ' KABTL starts the second group of tables. A failing UPDATE is reported through
            ' GL.Fehlermeldung for KABPOS, KABTL, KABEKT and KABMED, while for OKABPOS, KABPON,
            ' KABPOT, KABPOV, KABKTM and KABGOZ it is caught without a report.
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE KABTL WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE KABTL SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
            M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "KABTL  : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' KABEKT is parked with the same pair of statements.
        Try
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE KABEKT WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE KABEKT SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
            M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "KABEKT : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' KABMED is parked with the same pair of statements.
        Try
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE KABMED WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE KABMED SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
            M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "KABMED : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' KABKTM is parked with the same pair of statements.
        Try
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE KABKTM WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE KABKTM SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "KABKTM : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        'OZ
        Try
            ' KABGOZ is the last table parked; after this point every project row of all ten
            ' tables sits under firm 999.
            DA_CMD.Connection = cnnPGMKAIBS
            DA_CMD.Parameters.Clear()
            DA_CMD.CommandText = "DELETE KABGOZ WHERE FIRMA = ? AND PROJEKT = ?"
            DA_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DA_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DA_CMD.CommandType = CommandType.Text
            DA_CMD.ExecuteNonQuery()
        Catch ex As Exception
        Finally

        End Try

        Try
            DU_CMD.Connection = cnnPGMKAIBS
            DU_CMD.Parameters.Clear()
            DU_CMD.CommandText = "UPDATE KABGOZ SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
            DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            DU_CMD.CommandType = CommandType.Text
            iEX = DU_CMD.ExecuteNonQuery()
            iEX2 += iEX
        Catch ex As Exception
        Finally
            If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
        End Try

        If iEX > 0 Then
            drPROTO = dtPROTO.NewRow
            drPROTO.Item("TEXT") = "KABGOZ : Firma '" & PR_FIRMA & "'-->'999': " & iEX.ToString("0000") & " | Datensätze übertragen."
            dtPROTO.Rows.Add(drPROTO)
        End If

        ' L_PB_ANZ is called with "EIN" and the grid row count before the loop, and with "AUS" and
        ' 0 after the sweep. In between, UPB advances by one step for each grid row.
        L_PB_ANZ("EIN", OZANZ.Rows.Count)
        Me.iBS_SetStatusText("Neuaufbau LV aktiv...")
        Me.Refresh()

        ' A dotted separator and a heading line divide the transfer counts from the renumbering
        ' entries in the protocol.
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "······················"
        dtPROTO.Rows.Add(drPROTO)

        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Neuaufbau LV aktiv...."
        dtPROTO.Rows.Add(drPROTO)

        Dim TX As String = ""

        ' OZ0 to OZ4 are the five new level segments of the current grid row, taken from S5 to S1.
        ' They default to three blanks.
        Dim OZ0 As String = "   "
        Dim OZ1 As String = "   "
        Dim OZ2 As String = "   "
        Dim OZ3 As String = "   "
        Dim OZ4 As String = "   "
        ' POS is the running position number under the current heading, and ZOZ is its
        ' eight-character right-aligned form used as the position field of the OZ.
        Dim POS As Integer
        Dim ZOZ As String = ""

        Dim tOZ As String = ""                                          'TEMP OZ
        ' VZ counts every protocol entry of the renumbering, that is each heading and each
        ' renumbered position, and is shown in the final message.
        Dim VZ As Integer = 0
        ' The tables whose rows were parked under 999 above. A heading's rows and the rows left
        ' under 999 at the end go back in each of them.
        Dim TABELLEN() As String = {"KABPOS", "OKABPOS", "KABPON", "KABPOT", "KABPOV", "KABTL", "KABEKT", "KABMED", "KABKTM", "KABGOZ"}

        ' Grid rows are handled in index order, and that order is the new sequence. Each row
        ' carries its new levels in S5 to S1 and its original levels in O5 to O1.
        For i As Integer = 0 To OZANZ.Rows.Count - 1

            ' The progress bar advances before any work on the row, so it also moves for rows
            ' whose updates fail.
            UPB.PerformStep()

            '#############################################################################################################

            OZANZ.Rows(i).Activated = True
            ' Activating and selecting the row shows the user which heading is being processed;
            ' both are reset at the end of the iteration.
            OZANZ.Rows(i).Selected = True
            ' TX is the heading text shown in the protocol line.
            TX = OZANZ.Rows(i).Cells("TX").Value

            ' Each new level becomes a right-aligned three-character segment. "7" gives "  7",
            ' "12" gives " 12" and "123" stays as it is; an empty cell or a text longer than three
            ' characters gives three blanks.
            If OZANZ.Rows(i).Cells("S5").Text.Length = 3 Then
                OZ0 = OZANZ.Rows(i).Cells("S5").Text
            ElseIf OZANZ.Rows(i).Cells("S5").Text.Length = 2 Then
                OZ0 = " " & OZANZ.Rows(i).Cells("S5").Text
            ElseIf OZANZ.Rows(i).Cells("S5").Text.Length = 1 Then
                OZ0 = "  " & OZANZ.Rows(i).Cells("S5").Text
            Else
                OZ0 = "   "
            End If

            ' S4 fills the second segment OZ1, S3 the third, S2 the fourth and S1 the fifth, so S5
            ' is always the first segment of the new OZ.
            If OZANZ.Rows(i).Cells("S4").Text.Length = 3 Then
                OZ1 = OZANZ.Rows(i).Cells("S4").Text
            ElseIf OZANZ.Rows(i).Cells("S4").Text.Length = 2 Then
                OZ1 = " " & OZANZ.Rows(i).Cells("S4").Text
            ElseIf OZANZ.Rows(i).Cells("S4").Text.Length = 1 Then
                OZ1 = "  " & OZANZ.Rows(i).Cells("S4").Text
            Else
                OZ1 = "   "
            End If

            If OZANZ.Rows(i).Cells("S3").Text.Length = 3 Then
                OZ2 = OZANZ.Rows(i).Cells("S3").Text
            ElseIf OZANZ.Rows(i).Cells("S3").Text.Length = 2 Then
                OZ2 = " " & OZANZ.Rows(i).Cells("S3").Text
            ElseIf OZANZ.Rows(i).Cells("S3").Text.Length = 1 Then
                OZ2 = "  " & OZANZ.Rows(i).Cells("S3").Text
            Else
                OZ2 = "   "
            End If

            If OZANZ.Rows(i).Cells("S2").Text.Length = 3 Then
                OZ3 = OZANZ.Rows(i).Cells("S2").Text
            ElseIf OZANZ.Rows(i).Cells("S2").Text.Length = 2 Then
                OZ3 = " " & OZANZ.Rows(i).Cells("S2").Text
            ElseIf OZANZ.Rows(i).Cells("S2").Text.Length = 1 Then
                OZ3 = "  " & OZANZ.Rows(i).Cells("S2").Text
            Else
                OZ3 = "   "
            End If

            If OZANZ.Rows(i).Cells("S1").Text.Length = 3 Then
                OZ4 = OZANZ.Rows(i).Cells("S1").Text
            ElseIf OZANZ.Rows(i).Cells("S1").Text.Length = 2 Then
                OZ4 = " " & OZANZ.Rows(i).Cells("S1").Text
            ElseIf OZANZ.Rows(i).Cells("S1").Text.Length = 1 Then
                OZ4 = "  " & OZANZ.Rows(i).Cells("S1").Text
            Else
                OZ4 = "   "
            End If

            '####################################################################################################################

            tUPD = OZANZ.Rows(i).Cells("O5").Text.TrimStart(CType("0", Char))

            If tUPD.Length = 3 Then
                nOZST1 = tUPD
            ElseIf tUPD.Length = 2 Then
                nOZST1 = " " & tUPD
            ElseIf tUPD.Length = 1 Then
                nOZST1 = "  " & tUPD
            Else
                nOZST1 = "   "
            End If

            ' O4 gives the second original segment, padded the same way.
            tUPD = OZANZ.Rows(i).Cells("O4").Text.TrimStart(CType("0", Char))

            If tUPD.Length = 3 Then
                nOZST2 = tUPD
            ElseIf tUPD.Length = 2 Then
                nOZST2 = " " & tUPD
            ElseIf tUPD.Length = 1 Then
                nOZST2 = "  " & tUPD
            Else
                nOZST2 = "   "
            End If

            ' O3 gives the third original segment.
            tUPD = OZANZ.Rows(i).Cells("O3").Text.TrimStart(CType("0", Char))

            If tUPD.Length = 3 Then
                nOZST3 = tUPD
            ElseIf tUPD.Length = 2 Then
                nOZST3 = " " & tUPD
            ElseIf tUPD.Length = 1 Then
                nOZST3 = "  " & tUPD
            Else
                nOZST3 = "   "
            End If

            ' O2 gives the fourth original segment.
            tUPD = OZANZ.Rows(i).Cells("O2").Text.TrimStart(CType("0", Char))

            If tUPD.Length = 3 Then
                nOZST4 = tUPD
            ElseIf tUPD.Length = 2 Then
                nOZST4 = " " & tUPD
            ElseIf tUPD.Length = 1 Then
                nOZST4 = "  " & tUPD
            Else
                nOZST4 = "   "
            End If

            ' O1 gives the fifth original segment nOZST5; whether it is blank decides which of the
            ' two branches below handles the row.
            tUPD = OZANZ.Rows(i).Cells("O1").Text.TrimStart(CType("0", Char))

            If tUPD.Length = 3 Then
                nOZST5 = tUPD
            ElseIf tUPD.Length = 2 Then
                nOZST5 = " " & tUPD
            ElseIf tUPD.Length = 1 Then
                nOZST5 = "  " & tUPD
            Else
                nOZST5 = "   "
            End If
            ' A blank deepest original level (O1) means only the heading's rows are moved back
            ' with its new OZ. No positions are gathered or renumbered below it. Rows that stay
            ' under 999 return with their old OZ in the sweep after the loop.
            If nOZST5 = "   " Then

                ' This branch counts the heading as one protocol entry.
                VZ = VZ + 1
                drPROTO = dtPROTO.NewRow

                ' KAS113_LSHIFT is called once with the old heading OZ, filling VST, and once with
                ' the new one, filling NST. A heading OZ has five segments, eight blanks for the
                ' position and three for the index, e.g. "  1:  2:   :   :   :        :   ".
                KAS113_LSHIFT(nOZST1 & ":" & nOZST2 & ":" & nOZST3 & ":" & nOZST4 & ":" & nOZST5 & ":        :   ", _
                              G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                              G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _
                              VST)
                KAS113_LSHIFT(OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":        :   ", _
                              G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                              G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _
                              NST)
                ' The protocol line reads as VZ in four digits, the old and new display forms and
                ' the heading text, e.g. "0001 : Original OZ: ...-->Neue OZ: ... | text".
                drPROTO.Item("TEXT") = VZ.ToString("0000") & " : " & "Original OZ: " & VST & "-->" & "Neue OZ: " & NST & " | " & TX
                dtPROTO.Rows.Add(drPROTO)

                ' The heading row of every parked table is looked up by its exact old OZ; a table
                ' without such a row is simply not changed by its UPDATE.
                For Each TABELLE As String In TABELLEN
                    Try
                        DU_CMD.Connection = cnnPGMKAIBS
                        DU_CMD.Parameters.Clear()
                        ' Parameters follow the order of the ? marks: new firm, new OZ, firm 999,
                        ' project, old OZ. The heading's row in each table goes back to PR_FIRMA
                        ' and gets its new OZ in one statement, so it leaves 999 as soon as it is
                        ' handled.
                        DU_CMD.CommandText = "UPDATE " & TABELLE & " SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":        :   "
                        DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                        DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = nOZST1 & ":" & nOZST2 & ":" & nOZST3 & ":" & nOZST4 & ":" & nOZST5 & ":        :   "
                        DU_CMD.CommandType = CommandType.Text
                        DU_CMD.ExecuteNonQuery()
                    Catch ex As Exception
                    Finally
                        If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                    End Try
                Next

            Else

                ' With a filled fifth original level, the heading itself is moved as in the branch
                ' above, and the KABPOS positions beneath it are then renumbered.
                VZ = VZ + 1
                drPROTO = dtPROTO.NewRow

                KAS113_LSHIFT(nOZST1 & ":" & nOZST2 & ":" & nOZST3 & ":" & nOZST4 & ":" & nOZST5 & ":        :   ", _
                              G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                              G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _
                              VST)
                KAS113_LSHIFT(OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":        :   ", _
                              G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                              G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _
                              NST)
                drPROTO.Item("TEXT") = VZ.ToString("0000") & " : " & "Original OZ: " & VST & "-->" & "Neue OZ: " & NST & " | " & TX
                dtPROTO.Rows.Add(drPROTO)

                ' The same per-table move of the heading row, with the same parameter order as in
                ' the first branch.
                For Each TABELLE As String In TABELLEN
                    Try
                        DU_CMD.Connection = cnnPGMKAIBS
                        DU_CMD.Parameters.Clear()
                        ' The rows of every table that carry this heading's OZ go back with it.
                        DU_CMD.CommandText = "UPDATE " & TABELLE & " SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":        :   "
                        DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                        DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = nOZST1 & ":" & nOZST2 & ":" & nOZST3 & ":" & nOZST4 & ":" & nOZST5 & ":        :   "
                        DU_CMD.CommandType = CommandType.Text
                        DU_CMD.ExecuteNonQuery()
                    Catch ex As Exception
                    Finally
                        If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                    End Try
                Next

                '########################################################################################################################

                Try
                    ' The SELECT below reuses DU_CMD, so its parameters are cleared first.
                    DU_CMD.Connection = cnnPGMKAIBS
                    DU_CMD.Parameters.Clear()

                    DU_CMD.Connection = cnnPGMKAIBS                     'NEUAUFBAU OZ POS
                    ' Loads the KABPOS rows still under 999 whose OZ lies strictly between the
                    ' heading OZ with blank position and index fields and the same five segments
                    ' followed by ":ZZZZZZZZ:ZZZ". The heading row itself is excluded by the
                    ' strict comparison and is already back under PR_FIRMA at this point.
                    DU_CMD.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ?  AND OZ > ? AND OZ < ? ORDER BY OZ"
                    DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                    DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    ' The lower bound is the old heading OZ exactly as it was matched in the
                    ' heading move above.
                    DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = nOZST1 & ":" & nOZST2 & ":" & nOZST3 & ":" & nOZST4 & ":" & nOZST5 & ":        :   "
                    ' The upper bound keeps the heading's five segments and fills the position and
                    ' index fields with Z, so only rows sharing those five segments are returned.
                    DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = nOZST1 & ":" & nOZST2 & ":" & nOZST3 & ":" & nOZST4 & ":" & nOZST5 & ":ZZZZZZZZ:ZZZ"
                    DU_CMD.CommandType = CommandType.Text
                    ' daKABPOS gets DU_CMD as its SelectCommand, and dtKABPOS is created anew for
                    ' every heading, so the loop below sees only this heading's positions.
                    daKABPOS.SelectCommand = DU_CMD
                    dtKABPOS = New DataTable
                    daKABPOS.Fill(dtKABPOS)

                    ' A heading without positions under 999 adds nothing more than its own
                    ' protocol line.
                    If dtKABPOS.Rows.Count > 0 Then

                        ' POS restarts at 0 for every heading, so each heading's positions are
                        ' numbered from the first step again.
                        POS = 0
                        For ii As Integer = 0 To dtKABPOS.Rows.Count - 1

                            ' Positions are numbered in the OZ order of the SELECT. With
                            ' SW_P.Value 10 they become 10, 20, 30 and so on.
                            POS += SW_P.Value

                            ' The number is formatted to eight digits, stripped of leading zeros
                            ' and padded with blanks back to eight characters. For example 20
                            ' gives "00000020", then "20", then six blanks followed by "20".
                            ZOZ = POS.ToString("00000000")
                            ZOZ = ZOZ.TrimStart(CType("0", Char))

                            If ZOZ.Length = 8 Then
                            ElseIf ZOZ.Length = 7 Then
                                ZOZ = " " & ZOZ
                            ElseIf ZOZ.Length = 6 Then
                                ZOZ = "  " & ZOZ
                            ElseIf ZOZ.Length = 5 Then
                                ZOZ = "   " & ZOZ
                            ElseIf ZOZ.Length = 4 Then
                                ZOZ = "    " & ZOZ
                            ElseIf ZOZ.Length = 3 Then
                                ZOZ = "     " & ZOZ
                            ElseIf ZOZ.Length = 2 Then
                                ZOZ = "      " & ZOZ
                            Else
                                ZOZ = "       " & ZOZ
                            End If

                            ' Each renumbered position counts as one more protocol entry.
                            VZ = VZ + 1
                            drPROTO = dtPROTO.NewRow

                            ' The old display form comes from the row's full stored OZ, and the
                            ' new one from the new five segments and ZOZ.
                            KAS113_LSHIFT(dtKABPOS.Rows(ii).Item("OZ"), _
                                          G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _
                                          VST)
                            KAS113_LSHIFT(OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ, _
                                          G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                          G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, _
                                          NST)
                            ' The position text is read from the fetched row through iBSStr and
                            ' trimmed before it is appended to the protocol line.
                            drPROTO.Item("TEXT") = VZ.ToString("0000") & " : " & "Original OZ: " & VST & "-->" & "Neue OZ: " & NST & " | " & iBSStr(dtKABPOS.Rows(ii).Item("TEXT")).Trim

                            dtPROTO.Rows.Add(drPROTO)

                            'KABPOS---------------------------------------------------------------------------------------------------------------------------------

                            Try
                                ' The KABPOS row is matched by its full old OZ from dtKABPOS. It
                                ' returns to PR_FIRMA with the new five segments, the new position
                                ' field and a blank index field, so an old index value is not
                                ' carried over.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABPOS SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                ' The new position OZ ends in three blanks for the index field,
                                ' whatever the old row had there.
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                ' The old OZ comes from the fetched row, so only that one position
                                ' and nothing else under the heading is rewritten by this
                                ' statement.
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                                M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'OKABPOS--------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' Rows of the other nine tables that carry exactly the same old OZ
                                ' follow under the same new OZ. Rows whose OZ matches no fetched
                                ' KABPOS row stay under 999 until the final sweep.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE OKABPOS SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                                M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'KABPON---------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' KABPON rows of this position move with it; a failure here is
                                ' caught without a report.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABPON SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'KABPOT---------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' KABPOT rows of this position move with it.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABPOT SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'KABPOV---------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' KABPOV rows of this position move with it.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABPOV SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'KABTL----------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' KABTL rows of this position move with it; a failure is reported
                                ' through GL.Fehlermeldung.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABTL SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                                M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'KABEKT----------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' KABEKT rows of this position move with it; a failure is
                                ' reported.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABEKT SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                                M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'KABMED---------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' KABMED rows of this position move with it; a failure is
                                ' reported.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABMED SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                                M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'KABKTM---------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' KABKTM rows of this position move with it; a failure is caught
                                ' without a report.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABKTM SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try
                            'KABGOZ---------------------------------------------------------------------------------------------------------------------------------
                            Try
                                ' KABGOZ rows of this position move with it.
                                DU_CMD.Connection = cnnPGMKAIBS
                                DU_CMD.Parameters.Clear()
                                DU_CMD.CommandText = "UPDATE KABGOZ SET FIRMA = ?, OZ = ? WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ0 & ":" & OZ1 & ":" & OZ2 & ":" & OZ3 & ":" & OZ4 & ":" & ZOZ & ":   "
                                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                DU_CMD.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = dtKABPOS.Rows(ii).Item("OZ")
                                DU_CMD.CommandType = CommandType.Text
                                DU_CMD.ExecuteNonQuery()
                            Catch ex As Exception
                            Finally
                                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                            End Try

                        Next

                    End If

                Catch ex As Exception
                    ' A failure while loading or walking the positions is reported, and the loop
                    ' continues with the next grid row. Positions not yet moved stay under 999 and
                    ' come back with their old OZ in the final sweep.
                    M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
                Finally
                    If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
                End Try

            End If

            ' The row's highlight is removed before the next grid row is activated.
            OZANZ.Rows(i).Activated = False
            OZANZ.Rows(i).Selected = False

        Next

        For Each TABELLE As String In TABELLEN
            Try
                DU_CMD.Connection = cnnPGMKAIBS
                DU_CMD.Parameters.Clear()
                ' Final sweep: every row of the project still under 999 in each table, that is
                ' every row no grid row matched, goes back to PR_FIRMA with its old OZ unchanged.
                DU_CMD.CommandText = "UPDATE " & TABELLE & " SET FIRMA = ? WHERE FIRMA = ? AND PROJEKT = ?"
                ' Only FIRMA changes here. The OZ is kept, so every leftover row reappears under
                ' PR_FIRMA with the number it had before the rebuild.
                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                DU_CMD.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = 999
                DU_CMD.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                DU_CMD.CommandType = CommandType.Text
                DU_CMD.ExecuteNonQuery()
            Catch ex As Exception
                M1 = New GL.Fehlermeldung(New StackTrace, ex, False, "")
            Finally
                If DU_CMD IsNot Nothing Then DU_CMD.Dispose()
            End Try
        Next

        ' L_LOE_999 runs again after the sweep, as it did before the transfer.
        L_LOE_999()
        ' This switches off the progress display opened before the loop and clears the status
        ' text.
        L_PB_ANZ("AUS", 0)
        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' The closing separator and end line mark the end of the renumbering section in the
        ' protocol.
        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "······················"
        dtPROTO.Rows.Add(drPROTO)

        drPROTO = dtPROTO.NewRow
        drPROTO.Item("TEXT") = "Neuaufbau LV beendet."
        dtPROTO.Rows.Add(drPROTO)

        ASKText = ""
        ' The summary shows VZ, headings and positions together. With 3 headings and 25 positions
        ' it reads '28'; the format "###0" prints 0 as "0".
        PutItemID(ASKText, "T0", "Es wurden '" & VZ.ToString("###0") & "' Positionen geschrieben!")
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
        PutItemID(ASKText, "BI", "!")
        DollarStatus = 0
        ASK()                                                           'FRAGE ANZEIGEN

        ' PROTOKOLL SCHREIBEN
        PROTO_NEU_ZIELDAT = TMPDIR & "\LVNEU_" & AppVar.BENUTZER & ".txt"

        ' File.CreateText creates the file or overwrites an existing one, so each run of the same
        ' user replaces that user's earlier protocol of the same name.
        PROTO_NEU_ZIEL = File.CreateText(PROTO_NEU_ZIELDAT)
        ' The header holds the time of the run and the user name, followed by an empty line.
        PROTO_NEU_ZIEL.Write("LV Neuaufbau: " & DateTime.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine & vbNewLine)
        ' Each dtPROTO row becomes one line, in the order the rows were added during the run.
        For Each drZeile As DataRow In dtPROTO.Rows
            PROTO_NEU_ZIEL.Write(drZeile.Item("TEXT") & vbNewLine)
        Next
        ' The writer is closed before Notepad opens the file, so the whole protocol is on disk
        ' when it is shown.
        PROTO_NEU_ZIEL.Close()

        ' PROTO-ANZEIGEN
        Process.Start("notepad.exe", PROTO_NEU_ZIELDAT)

        ' Process.Start does not wait for Notepad, so the form closes while the protocol is still
        ' open for reading.
        Me.Close()

    End Sub
#End Region

End Class
