' Saves and restores per-user settings kept in the KAVOR table, where each row is keyed by a
' program name and the user, and its DRVOR string holds keyed entries written with PutItemID and
' read back with GetItemID. L_SETZE_VG writes the menu toggles and grid row height into the
' KABPR111 row, then the splitter positions into the row named after this form. L_HOLE_PR reads
' the PROANZ row into the pr_ fields and the ProjektFilter flag. L_HOLE_ST and L_HOLE_PF load
' status and favorite-project tables, the latter shown in PVANZ. All KAVOR methods share daKAVOR
' and dtKAVOR, so each load replaces the rows the previous one left there.
Imports System.Data.Odbc
Imports GL

Partial Public Class iBSMENU
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Speichern der Vorgaben"
    ''' <summary>
    ''' Only updates existing rows: when no KABPR111 row exists for the user, the Exit Sub below
    ''' ends the whole method, so the splitter positions are not saved either.
    ''' </summary>
    Private Sub L_SETZE_VG()
        Dim cmdDB As New System.Data.Odbc.OdbcCommand

        ' DRVOR mit Vorgaben Programm KABPR111 holen und nur die darin geänderten Werte in Datentabelle schreiben #331
        cmdDB.Parameters.Clear()
        ' If anything in this block throws, the error dialog is shown and execution still
        ' continues into the second block.
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "KABPR111"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            Me.daKAVOR.SelectCommand = cmdDB
            Me.dtKAVOR.Clear()
            Me.daKAVOR.Fill(dtKAVOR)
            ' No row means nothing to update, since this method never inserts a KAVOR row.
            If dtKAVOR.Rows.Count = 0 Then
                Exit Sub
            End If
            ' The builder derives insert, update and delete commands from the SELECT just
            ' assigned; daKAVOR.Update needs them to write the changed DRVOR back.
            Dim injCmdBKAVOR As New OdbcCommandBuilder(Me.daKAVOR)
            Me.daKAVOR.InsertCommand = injCmdBKAVOR.GetInsertCommand(True)
            Me.daKAVOR.UpdateCommand = injCmdBKAVOR.GetUpdateCommand(True)
            Me.daKAVOR.DeleteCommand = injCmdBKAVOR.GetDeleteCommand(True)

            Dim DRVOR As String = ""
            ' Starts from the stored DRVOR so that keys this method does not touch keep their
            ' saved values.
            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            With dtKAVOR.Rows(0)
                ' Each menu toggle is stored as "T" or "F" under its own key, so a later load can
                ' restore the checked state.
                If tsm_GRUPPE.Checked = True Then
                    PutItemID(DRVOR, "GRUPPE_iBSMENU", "T")
                Else
                    PutItemID(DRVOR, "GRUPPE_iBSMENU", "F")
                End If
                If tsm_PRLIST.Checked = True Then
                    PutItemID(DRVOR, "PRLIST_iBSMENU", "T")
                Else
                    PutItemID(DRVOR, "PRLIST_iBSMENU", "F")
                End If
                ' PVANZ.Rows(0) throws when the grid has no rows; the empty catch lets the other
                ' values still be saved, just without the row height.
                Try
                    PutItemID(DRVOR, "PVANZ_ZH", iBSInt(PVANZ.Rows(0).Height))
                Catch ex As Exception
                End Try
                ' PROGRAMM and BENUTZER are set to the same values the row was selected by, so the
                ' update keeps the row under its key.
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = "KABPR111"
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            Me.daKAVOR.Update(dtKAVOR)
        Catch ex As Exception
            ' Builds the dialog in ASKText: one message line, one OK button, every other text and
            ' button slot blank; DollarStatus is reset to 0 before ASK shows it.
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Schreiben der Vorgaben!")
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
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        ' betreffende Vorgaben in KAVOR wieder einlesen
        cmdDB.Parameters.Clear()
        ' This block uses Me.Name as the program key, so splitter positions are stored per form,
        ' separate from the KABPR111 settings.
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = Me.Name
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            ' No new command builder here: the update relies on the insert, update and delete
            ' commands daKAVOR received in the first block.
            Me.daKAVOR.SelectCommand = cmdDB
            Me.dtKAVOR.Clear()
            Me.daKAVOR.Fill(dtKAVOR)
            If dtKAVOR.Rows.Count = 0 Then
                Exit Sub
            End If

            Dim DRVOR As String = ""
            ' Unlike the first block, the value passes through iBSStr and is trimmed before new
            ' entries are added.
            DRVOR = iBSStr(dtKAVOR.Rows(0).Item("DRVOR")).Trim
            Dim lngWert As Integer = 0
            ' SplitterDistance is the pixel distance of each splitter, e.g. 250, stored as an
            ' integer under its own key.
            lngWert = splLinks.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_LINKS", lngWert)
            lngWert = splLinksOben.SplitterDistance
            PutItemID(DRVOR, "SPLITTER_LINKS_OBEN", lngWert)
            With dtKAVOR.Rows(0)
                .Item("DRVOR") = DRVOR
                .Item("PROGRAMM") = Me.Name
                .Item("BENUTZER") = AppVar.BENUTZER
            End With
            Me.daKAVOR.Update(dtKAVOR)
        Catch
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Uses its own connection built from AppVar.cnnStrgKAIBS instead of the shared cnnPGMKAIBS,
    ''' and disposes it in Finally.
    ''' </summary>
    Private Sub L_HOLE_ST()
        Dim cnnPGMAIBS As New System.Data.Odbc.OdbcConnection
        cnnPGMAIBS.ConnectionString = AppVar.cnnStrgKAIBS
        ' Open sits outside the Try, so a failed connect is not passed to Fehlermeldung but goes
        ' up to the caller.
        cnnPGMAIBS.Open()
        Dim cmdDB As New System.Data.Odbc.OdbcCommand
        Try
            cmdDB.Connection = cnnPGMAIBS
            ' Rows come back sorted by STATUS for the company in ST_FIRMA.
            cmdDB.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? ORDER BY STATUS"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = ST_FIRMA
            cmdDB.CommandType = CommandType.Text
            daKASPST.SelectCommand = cmdDB
            ' A fresh DataTable replaces the old one rather than clearing it, so anything still
            ' holding the previous table object keeps the old rows.
            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)
        Catch myEx As Exception
            ' Errors go to Fehlermeldung together with the current stack trace; dtKASPST then
            ' holds whatever Fill loaded before the failure.
            Dim myST As StackTrace = New StackTrace(True)
            Dim MyFM As Fehlermeldung = New Fehlermeldung(myST, myEx)
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
            cnnPGMAIBS.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the project-list filter saved under the program key PROANZ into the pr_ fields,
    ''' ProjektFilter and pr_nuka; it creates the row on the first call for a user.
    ''' </summary>
    Private Sub L_HOLE_PR()
        Dim cmdDB As New System.Data.Odbc.OdbcCommand

        ' DRVOR mit den letzten Vorgaben holen
        cmdDB.Parameters.Clear()
        Try
            cmdDB.Connection = cnnPGMKAIBS
            cmdDB.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
            cmdDB.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "PROANZ"
            cmdDB.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmdDB.CommandType = CommandType.Text
            Me.daKAVOR.SelectCommand = cmdDB
            Me.dtKAVOR.Clear()
            Me.daKAVOR.Fill(dtKAVOR)
            Dim injCmdBKAVOR As New OdbcCommandBuilder(Me.daKAVOR)
            Me.daKAVOR.InsertCommand = injCmdBKAVOR.GetInsertCommand(True)
            Me.daKAVOR.UpdateCommand = injCmdBKAVOR.GetUpdateCommand(True)
            Me.daKAVOR.DeleteCommand = injCmdBKAVOR.GetDeleteCommand(True)

            ' Wert aus DRVOR holen
            Dim DRVOR As String = ""
            ' First use for this user: writes a row with every range and status key empty and
            ' NUR_KA "F", and saves it at once, so later calls find a row.
            If dtKAVOR.Rows.Count = 0 Then
                Dim drNew As DataRow = dtKAVOR.NewRow
                PutItemID(DRVOR, "PR_VON", "")
                PutItemID(DRVOR, "PR_BIS", "")
                PutItemID(DRVOR, "PR_VO2", "")
                PutItemID(DRVOR, "PR_BI2", "")
                PutItemID(DRVOR, "PR_VO3", "")
                PutItemID(DRVOR, "PR_BI3", "")
                PutItemID(DRVOR, "PR_VO4", "")
                PutItemID(DRVOR, "PR_BI4", "")
                PutItemID(DRVOR, "NUR_KA", "F")
                PutItemID(DRVOR, "STAT01", "")
                PutItemID(DRVOR, "STAT02", "")
                PutItemID(DRVOR, "STAT03", "")
                PutItemID(DRVOR, "STAT04", "")
                PutItemID(DRVOR, "STAT05", "")
                drNew.Item("DRVOR") = DRVOR
                drNew.Item("PROGRAMM") = "PROANZ"
                drNew.Item("BENUTZER") = AppVar.BENUTZER
                dtKAVOR.Rows.Add(drNew)
                daKAVOR.Update(dtKAVOR)
            Else
                ' With one or more rows, only the first row's DRVOR is used.
                DRVOR = dtKAVOR.Rows(0).Item("DRVOR")
            End If

            ' Variablen Projektliste füllen
            pr_von1 = iBSStr(GetItemID(DRVOR, "PR_VON"))
            pr_bis1 = iBSStr(GetItemID(DRVOR, "PR_BIS"))
            pr_von2 = iBSStr(GetItemID(DRVOR, "PR_VO2"))
            pr_bis2 = iBSStr(GetItemID(DRVOR, "PR_BI2"))
            pr_von3 = iBSStr(GetItemID(DRVOR, "PR_VO3"))
            pr_bis3 = iBSStr(GetItemID(DRVOR, "PR_BI3"))
            pr_von4 = iBSStr(GetItemID(DRVOR, "PR_VO4"))
            pr_bis4 = iBSStr(GetItemID(DRVOR, "PR_BI4"))
            pr_von5 = iBSStr(GetItemID(DRVOR, "PR_VO5"))
            pr_bis5 = iBSStr(GetItemID(DRVOR, "PR_BI5"))
            pr_sta1 = iBSStr(GetItemID(DRVOR, "STAT01"))
            pr_sta2 = iBSStr(GetItemID(DRVOR, "STAT02"))
            pr_sta3 = iBSStr(GetItemID(DRVOR, "STAT03"))
            pr_sta4 = iBSStr(GetItemID(DRVOR, "STAT04"))
            pr_sta5 = iBSStr(GetItemID(DRVOR, "STAT05"))
            ' The filter counts as active if any lower bound or any status is set; upper bounds
            ' alone do not count. Example: PR_BIS "500" only gives False; add STAT02 "A" and it
            ' becomes True.
            ProjektFilter = False
            If Not pr_von1 = "" Then
                ProjektFilter = True
            End If
            If Not pr_von2 = "" Then
                ProjektFilter = True
            End If
            If Not pr_von3 = "" Then
                ProjektFilter = True
            End If
            If Not pr_von4 = "" Then
                ProjektFilter = True
            End If
            If Not pr_von5 = "" Then
                ProjektFilter = True
            End If
            If Not pr_sta1 = "" Then
                ProjektFilter = True
            End If
            If Not pr_sta2 = "" Then
                ProjektFilter = True
            End If
            If Not pr_sta3 = "" Then
                ProjektFilter = True
            End If
            If Not pr_sta4 = "" Then
                ProjektFilter = True
            End If
            If Not pr_sta5 = "" Then
                ProjektFilter = True
            End If
            ' Defaults are applied only to the first range, and only after the filter check, so
            ' the filled-in "0" does not switch the filter on. Example: empty PR_VON and PR_BIS
            ' give pr_von1 "0" and pr_bis1 "zzzzzzzzzz".
            If pr_von1 = "" Then
                pr_von1 = "0"
            End If
            If pr_bis1 = "" Then
                pr_bis1 = "zzzzzzzzzz"
            End If
            ' NUR_KA "T" sets pr_nuka and also turns the filter on; any other value, including an
            ' empty one, clears pr_nuka.
            If iBSStr(GetItemID(DRVOR, "NUR_KA")).Trim = "T" Then
                pr_nuka = True
                ProjektFilter = True
            Else
                pr_nuka = False
            End If

        Catch myEx As Exception
            ' On error the fields keep whatever values had been assigned before the exception.
            Dim myST As StackTrace = New StackTrace(True)
            Dim MyFM As Fehlermeldung = New Fehlermeldung(myST, myEx)
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Builds the ten favorite-project slots from the user's KAUSERZ row and binds them to PVANZ.
    ''' </summary>
    Private Sub L_HOLE_PF()
        ' The grid is detached first so it does not show the old table while the data is reloaded.
        PVANZ.DataSource = Nothing
        Dim cmd As New System.Data.Odbc.OdbcCommand
        Try
            cmd.Connection = cnnPGMKAIBS
            cmd.CommandText = "SELECT * FROM KAUSERZ WHERE BENUTZER = ?"
            cmd.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = AppVar.BENUTZER
            cmd.CommandType = CommandType.Text
            daKAUSERZ.SelectCommand = cmd
            ' Fill adds to dtKAUSERZ without clearing it, and everything below reads only Rows(0).
            daKAUSERZ.Fill(dtKAUSERZ)
        Catch myEx As Exception
            Dim myST As StackTrace = New StackTrace(True)
            Dim MyFM As Fehlermeldung = New Fehlermeldung(myST, myEx)
            ' Returns with PVANZ left unbound when the query fails.
            Exit Sub
        Finally
            If Not cmd Is Nothing Then cmd.Dispose()
        End Try

        Dim Firma As Int32 = 0
        Dim Projekt As String = ""
        Dim Bezeichnung As String = ""

        Dim dt As DataTable
        dt = New DataTable
        dt.TableName = "PROFAV"
        ' The one column PRO carries the full label text of each slot.
        dt.Columns.Add("PRO", GetType(String))
        Dim XX As String = iBSStr(dtKAUSERZ.Rows(0)("DATEN")).Trim

        Dim i As Int32 = -1
        ' Slots 1 to 9 map to columns P1_ to P9_, and the tenth slot (i = 9) maps to P0_.
        For i = 0 To 9
            If i = 0 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P1_PROJEKT")).Trim = "" Then
                    ' An empty slot shows its two-digit number, e.g. i = 0 gives "01" and i = 9
                    ' gives "10".
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P1_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P1_PROJEKT")).Trim
                    ' The label takes Bezeichnung as it stands after L_LESE_PF returns, e.g. Firma
                    ' 1 and Projekt "A100" give "1/A100", a line break, then that text.
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 1 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P2_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P2_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P2_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 2 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P3_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P3_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P3_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 3 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P4_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P4_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P4_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 4 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P5_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P5_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P5_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 5 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P6_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P6_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P6_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 6 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P7_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P7_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P7_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 7 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P8_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P8_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P8_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 8 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P9_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P9_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P9_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            ElseIf i = 9 Then
                If iBSStr(dtKAUSERZ.Rows(0)("P0_PROJEKT")).Trim = "" Then
                    dt.Rows.Add((1 + i).ToString("00"))
                Else
                    Firma = iBSInt(dtKAUSERZ.Rows(0)("P0_FIRMA"))
                    Projekt = iBSStr(dtKAUSERZ.Rows(0)("P0_PROJEKT")).Trim
                    L_LESE_PF(Firma, Projekt, Bezeichnung)
                    dt.Rows.Add(Firma & "/" & Projekt & vbCrLf & Bezeichnung)
                End If
            End If
        Next i

        ' Binding the finished table puts one grid row per slot, ten rows in all, in slot order.
        PVANZ.DataSource = dt
        PVANZ.Show()

    End Sub
End Class
