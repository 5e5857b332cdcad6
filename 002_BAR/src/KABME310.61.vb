' Imports item-string records into the sheet header table KABMEK and the detail table KABMED,
' looks up the archive directory from the global settings, and keeps the automatic-export menu
' consistent. Each import method reads its fields from the string _x with GetItemID, converts them
' with the iBS helpers and fills a new row. It then writes that row through the shared adapter and
' DataTable (daKABMEK/dtKABMEK or daKABMED/dtKABMED). Every outcome adds a text row to dtPROTO and
' raises either ImportAnz or ImportFel, so the caller can show a log and totals after a run of
' calls. L_HOLE_AR returns the archive path through its ByRef argument and shows an ASK dialog
' when the setting is missing.
Imports GL
Imports Infragistics.Win.UltraWinGrid
Partial Class KABME310
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Imports one sheet header from the item string _x, first removing any stored sheet with the
    ''' same FIRMA, PROJEKT and BLATT when tsm_IMPORT_DEL is checked; one call writes at most one
    ''' header row.
    ''' </summary>
    Private Sub L_IMPORT_KABMEK(ByVal _x As String)
        Try
            ' FIRMA is read under the key "IBS_MEK:FIRMA" while PROJEKT and BLATT use plain keys;
            ' these three trimmed values are both the delete filter and the key of the new row.
            Dim _FIRMA As Integer = iBSInt(GetItemID(_x, "IBS_MEK:FIRMA"))
            Dim _PROJEKT As String = iBSStr(GetItemID(_x, "PROJEKT")).Trim
            Dim _BLATT As String = iBSStr(GetItemID(_x, "BLATT")).Trim

            Dim drBlattKopf As System.Data.DataRow

            ' The detail lines in KABMED are deleted before the header in KABMEK. A failed delete
            ' is passed on to the outer Catch, so no log line is written and no header is imported.
            If tsm_IMPORT_DEL.Checked Then
                ' Sätze löschen die das Aufmaßblatt namens _BLATT enthalten
                Using cmd As New System.Data.Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = _FIRMA
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _PROJEKT
                        cmd.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _BLATT
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Throw
                    End Try
                End Using

                Using cmd As New System.Data.Odbc.OdbcCommand
                    Try
                        cmd.Connection = cnnPGMKAIBS
                        cmd.Parameters.Clear()
                        cmd.CommandText = "DELETE FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?"
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = _FIRMA
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = _PROJEKT
                        cmd.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = _BLATT
                        cmd.CommandType = CommandType.Text
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        Throw
                    End Try
                End Using

                ' This log line is only reached after both deletes have run without an exception.
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Löschen komplettes Aufmaßblatt: '" & _BLATT & "'."
                dtPROTO.Rows.Add(drPROTO)
            End If

            ' Kopf schreiben
            drBlattKopf = dtKABMEK.NewRow
            ' The key columns take the same trimmed values the deletes used, so a sheet removed
            ' above is replaced by this row.
            drBlattKopf("FIRMA") = _FIRMA
            drBlattKopf("PROJEKT") = _PROJEKT
            drBlattKopf("BLATT") = _BLATT
            drBlattKopf("BLATT_ART") = iBSStr(GetItemID(_x, "BLATT_ART")).Trim
            ' Only the exact trimmed texts "True" and "T" give a true flag; "true", "1", "Y" or an
            ' empty item all store iBSDBBool(False). The same rule holds for every *_MENGE and
            ' *_KZ flag below.
            If iBSStr(GetItemID(_x, "LV_MENGE")).Trim = "True" Or iBSStr(GetItemID(_x, "LV_MENGE")).Trim = "T" Then
                drBlattKopf("LV_MENGE") = iBSDBBool(True)
            Else
                drBlattKopf("LV_MENGE") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_x, "VA_MENGE")).Trim = "True" Or iBSStr(GetItemID(_x, "VA_MENGE")).Trim = "T" Then
                drBlattKopf("VA_MENGE") = iBSDBBool(True)
            Else
                drBlattKopf("VA_MENGE") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_x, "FA_MENGE")).Trim = "True" Or iBSStr(GetItemID(_x, "FA_MENGE")).Trim = "T" Then
                drBlattKopf("FA_MENGE") = iBSDBBool(True)
            Else
                drBlattKopf("FA_MENGE") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_x, "GL_MENGE")).Trim = "True" Or iBSStr(GetItemID(_x, "GL_MENGE")).Trim = "T" Then
                drBlattKopf("GL_MENGE") = iBSDBBool(True)
            Else
                drBlattKopf("GL_MENGE") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_x, "AU_MENGE")).Trim = "True" Or iBSStr(GetItemID(_x, "AU_MENGE")).Trim = "T" Then
                drBlattKopf("AU_MENGE") = iBSDBBool(True)
            Else
                drBlattKopf("AU_MENGE") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_x, "GS_MENGE")).Trim = "True" Or iBSStr(GetItemID(_x, "GS_MENGE")).Trim = "T" Then
                drBlattKopf("GS_MENGE") = iBSDBBool(True)
            Else
                drBlattKopf("GS_MENGE") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_x, "DRUCK_KZ")).Trim = "True" Or iBSStr(GetItemID(_x, "DRUCK_KZ")).Trim = "T" Then
                drBlattKopf("DRUCK_KZ") = iBSDBBool(True)
            Else
                drBlattKopf("DRUCK_KZ") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_x, "AKTIV_KZ")).Trim = "True" Or iBSStr(GetItemID(_x, "AKTIV_KZ")).Trim = "T" Then
                drBlattKopf("AKTIV_KZ") = iBSDBBool(True)
            Else
                drBlattKopf("AKTIV_KZ") = iBSDBBool(False)
            End If

            If iBSStr(GetItemID(_x, "ERL_KZ")).Trim = "True" Or iBSStr(GetItemID(_x, "ERL_KZ")).Trim = "T" Then
                drBlattKopf("ERL_KZ") = iBSDBBool(True)
            Else
                drBlattKopf("ERL_KZ") = iBSDBBool(False)
            End If

            ' If the first ten characters are "01.01.0001", DATUM_ERF is left unset on the new
            ' row. If iBSDate throws, the column is set to DBNull. A value shorter than ten
            ' characters makes Substring throw, and the empty outer Catch also leaves the column
            ' unset. DATUM_AEN follows the same rule.
            Try
                If GetItemID(_x, "DATUM_ERF").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drBlattKopf("DATUM_ERF") = iBSDate(GetItemID(_x, "DATUM_ERF"))
                    Catch ex As Exception
                        ' Wenn kein Datum drinnen steht, dann wird es "gelöscht"
                        drBlattKopf("DATUM_ERF") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try

            Try
                If GetItemID(_x, "DATUM_AEN").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drBlattKopf("DATUM_AEN") = iBSDate(GetItemID(_x, "DATUM_AEN"))
                    Catch ex As Exception
                        ' Wenn kein Datum drinnen steht, dann wird es "gelöscht"
                        drBlattKopf("DATUM_AEN") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try

            drBlattKopf("SCHUTZ") = iBSStr(GetItemID(_x, "SCHUTZ")).Trim
            ' A KTR value that iBSDec cannot convert is stored as 0, so a bad cost field does not
            ' stop the header import.
            Try
                drBlattKopf("KTR") = iBSDec(GetItemID(_x, "KTR"))
            Catch ex As Exception
                drBlattKopf("KTR") = 0
            End Try
            drBlattKopf("TEXT_01") = iBSStr(GetItemID(_x, "TEXT_01")).Trim
            drBlattKopf("TEXT_02") = iBSStr(GetItemID(_x, "TEXT_02")).Trim
            drBlattKopf("TEXT_03") = iBSStr(GetItemID(_x, "TEXT_03")).Trim
            drBlattKopf("TEXT_04") = iBSStr(GetItemID(_x, "TEXT_04")).Trim
            drBlattKopf("TEXT_05") = iBSStr(GetItemID(_x, "TEXT_05")).Trim
            drBlattKopf("TEXT_06") = iBSStr(GetItemID(_x, "TEXT_06")).Trim
            drBlattKopf("TEXT_07") = iBSStr(GetItemID(_x, "TEXT_07")).Trim
            drBlattKopf("TEXT_08") = iBSStr(GetItemID(_x, "TEXT_08")).Trim
            drBlattKopf("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
            drBlattKopf("KTRA") = iBSStr(GetItemID(_x, "KTRA")).Trim

            ' Update sends every row of dtKABMEK whose state is not Unchanged. Earlier headers
            ' written by this call sequence are Unchanged after their own Update, so only the new
            ' row is sent.
            dtKABMEK.Rows.Add(drBlattKopf)
            Try
                daKABMEK.Update(dtKABMEK)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Schreiben Aufmaßblattkopf: '" & _BLATT & "'."
                dtPROTO.Rows.Add(drPROTO)
                ImportAnz = ImportAnz + 1
            Catch ex As Exception
                ' A failed Update is counted in ImportFel and logged with a hint that the sheet
                ' may already exist; the outer Catch is not reached, so import of later records
                ' continues.
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Fehler beim Schreiben Aufmaßblattkopf: '" & _BLATT & "' Eventuell ist er bereits vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                ' The failed row is still in the Added state. If it stayed in dtKABMEK, every
                ' later Update would send it again and fail for each following header as well.
                dtKABMEK.Rows.Remove(drBlattKopf)
                ImportFel = ImportFel + 1
            End Try

        Catch ex As Exception
            ' Reached when a delete or a conversion outside the inner Try blocks throws. No row
            ' has been added to dtKABMEK, no log line is written and neither counter changes; only
            ' a Fehlermeldung is created.
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Imports one detail line of a sheet from _x into dtKABMED. The log, counters and duplicate
    ''' handling follow the header import, but there is no delete step, so a line with an existing
    ''' key fails on Update.
    ''' </summary>
    Private Sub L_IMPORT_KABMED(ByVal _x As String)
        Try
            ' FIRMA comes from the key "IBS_MED:FIRMA"; PROJEKT and BLATT tie the line to its
            ' header row.
            Dim _FIRMA As Integer = iBSInt(GetItemID(_x, "IBS_MED:FIRMA"))
            Dim _PROJEKT As String = iBSStr(GetItemID(_x, "PROJEKT")).Trim
            Dim _BLATT As String = iBSStr(GetItemID(_x, "BLATT")).Trim

            Dim drKOPF As System.Data.DataRow

            drKOPF = dtKABMED.NewRow
            drKOPF("FIRMA") = _FIRMA
            drKOPF("PROJEKT") = _PROJEKT
            drKOPF("BLATT") = _BLATT
            ' OZ is the only text field stored without Trim, so its leading and trailing spaces
            ' are kept.
            drKOPF("OZ") = iBSStr(GetItemID(_x, "OZ"))
            drKOPF("ADRESSE") = iBSStr(GetItemID(_x, "ADRESSE")).Trim
            drKOPF("KZ") = iBSStr(GetItemID(_x, "KZ")).Trim
            drKOPF("KOMMENTAR") = iBSStr(GetItemID(_x, "KOMMENTAR")).Trim
            drKOPF("VZ") = iBSStr(GetItemID(_x, "VZ")).Trim
            ' None of these numeric conversions has its own Catch. If one throws, control goes to
            ' the outer Catch and the line is skipped without a log entry or a change to the
            ' counters.
            drKOPF("FAKTOR") = iBSDec(GetItemID(_x, "FAKTOR"))
            drKOPF("FORMEL") = iBSInt(GetItemID(_x, "FORMEL"))
            drKOPF("WERT1") = iBSDec(GetItemID(_x, "WERT1"))
            drKOPF("WERT2") = iBSDec(GetItemID(_x, "WERT2"))
            drKOPF("WERT3") = iBSDec(GetItemID(_x, "WERT3"))
            drKOPF("WERT4") = iBSDec(GetItemID(_x, "WERT4"))
            drKOPF("WERT5") = iBSDec(GetItemID(_x, "WERT5"))
            drKOPF("ADR1") = iBSStr(GetItemID(_x, "ADR1")).Trim
            drKOPF("ADR2") = iBSStr(GetItemID(_x, "ADR2")).Trim
            drKOPF("ADR3") = iBSStr(GetItemID(_x, "ADR3")).Trim
            drKOPF("ADR4") = iBSStr(GetItemID(_x, "ADR4")).Trim
            drKOPF("ADR5") = iBSStr(GetItemID(_x, "ADR5")).Trim
            drKOPF("RZ1") = iBSStr(GetItemID(_x, "RZ1")).Trim
            drKOPF("RZ2") = iBSStr(GetItemID(_x, "RZ2")).Trim
            drKOPF("RZ3") = iBSStr(GetItemID(_x, "RZ3")).Trim
            drKOPF("RZ4") = iBSStr(GetItemID(_x, "RZ4")).Trim
            drKOPF("RZ5") = iBSStr(GetItemID(_x, "RZ5")).Trim
            drKOPF("TERM") = iBSStr(GetItemID(_x, "TERM")).Trim
            drKOPF("ERG") = iBSDec(GetItemID(_x, "ERG"))
            drKOPF("ERG1") = iBSDec(GetItemID(_x, "ERG1"))
            drKOPF("ERG2") = iBSDec(GetItemID(_x, "ERG2"))
            drKOPF("ZSU") = iBSDec(GetItemID(_x, "ZSU"))

            ' LIDAT and DATUM use the same date rule as the header: "01.01.0001" or a value too
            ' short to check leaves the column unset, and a value iBSDate rejects becomes DBNull.
            Try
                If GetItemID(_x, "LIDAT").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drKOPF("LIDAT") = iBSDate(GetItemID(_x, "LIDAT"))
                    Catch ex As Exception
                        drKOPF("LIDAT") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try

            drKOPF("LINR") = iBSInt(GetItemID(_x, "LINR"))
            drKOPF("ADRVOR") = iBSStr(GetItemID(_x, "ADRVOR")).Trim
            drKOPF("ADRNAE") = iBSStr(GetItemID(_x, "ADRNAE")).Trim
            ' Here KTR goes through iBSInt with no fallback, while the header converts KTR with
            ' iBSDec and uses 0 on failure.
            drKOPF("KTR") = iBSInt(GetItemID(_x, "KTR"))
            drKOPF("ORT") = iBSStr(GetItemID(_x, "ORT")).Trim
            drKOPF("KOM") = iBSStr(GetItemID(_x, "KOM")).Trim
            drKOPF("MKZ") = iBSInt(GetItemID(_x, "MKZ"))
            drKOPF("ERFASSER") = iBSStr(GetItemID(_x, "ERFASSER")).Trim
            Try
                If GetItemID(_x, "DATUM").Substring(0, 10) = "01.01.0001" Then
                Else
                    Try
                        drKOPF("DATUM") = iBSDate(GetItemID(_x, "DATUM"))
                    Catch ex As Exception
                        drKOPF("DATUM") = DBNull.Value
                    End Try
                End If
            Catch ex As Exception
            End Try
            drKOPF("IV") = iBSInt(GetItemID(_x, "IV"))
            drKOPF("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
            drKOPF("ARNR") = iBSInt(GetItemID(_x, "ARNR"))

            dtKABMED.Rows.Add(drKOPF)
            Try
                ' The log text names the line by its ADRESSE column, not by BLATT.
                daKABMED.Update(dtKABMED)
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Schreiben der Adresse: '" & drKOPF("ADRESSE") & "'."
                dtPROTO.Rows.Add(drPROTO)
                ImportAnz = ImportAnz + 1
            Catch ex As Exception
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Fehler beim Schreiben an Adresse: '" & drKOPF("ADRESSE") & "'. Eventuell ist diese bereits vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                ' Removing the Added row keeps a duplicate line from being sent again on the next
                ' detail Update.
                dtKABMED.Rows.Remove(drKOPF)
                ImportFel = ImportFel + 1
            End Try

        Catch ex As Exception
            ' Errors from field conversion end up here, leaving dtKABMED and the counters
            ' untouched.
            Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Returns the archive directory from the ARCHIV item of the DRVOR column in KAVOR, reading the
    ''' row with PROGRAMM "GLOBAL" and BENUTZER "ALLE". It shows a warning through ASK when no such
    ''' row or no directory is stored.
    ''' </summary>
    Private Sub L_HOLE_AR(ByRef _archiv As String)
        ' Cleared first, so a caller that gets an early exception still sees an empty path rather
        ' than a value from an earlier call.
        _archiv = ""

        Using CMD As New System.Data.Odbc.OdbcCommand
            CMD.Parameters.Clear()
            Try
                CMD.Connection = cnnPGMKAIBS
                CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                CMD.Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "GLOBAL"
                CMD.Parameters.Add("BENUTZER", Odbc.OdbcType.Char).Value = "ALLE"
                CMD.CommandType = CommandType.Text
                ' daKAVOR keeps this command as its SelectCommand after the call.
                daKAVOR.SelectCommand = CMD
                ' Clearing before Fill means Rows(0) below always comes from this query and not
                ' from rows left by an earlier fill.
                dtKAVOR.Clear()
                daKAVOR.Fill(dtKAVOR)

                Dim _daten As String = ""
                ' With no settings row, the warning is shown and _daten stays empty. The ARCHIV
                ' lookup below then still runs on that empty string.
                If dtKAVOR.Rows.Count = 0 Then
                    ' ASKText is rebuilt from empty. T0 carries the message, B0 the single button
                    ' label "OK" and BI the value "W"; the remaining text and button items are set
                    ' to empty. DollarStatus is reset to 0 before ASK() is called.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "In den Globaleinstellungen ist kein Eintrag für die Archivierung vorhanden!")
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
                Else
                    ' Only the first matching row is used. A DBNull in DRVOR makes CStr throw,
                    ' which ends in the Catch below with _archiv still empty.
                    _daten = CStr(dtKAVOR.Rows(0).Item("DRVOR"))
                End If

                _archiv = iBSStr(GetItemID(_daten, "ARCHIV"))
                ' A missing ARCHIV item shows its own warning, and the caller receives the empty
                ' path.
                If _archiv = "" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Archivierungsverzeichnis in den Globaldaten vorhanden!")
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
                End If
            Catch ex As Exception
                Dim neuFehler As New Fehlermeldung(New StackTrace, ex, False, "")
                ' _archiv keeps the value it had when the exception was raised. That value is
                ' empty when the query or the DRVOR read failed.
                Exit Sub
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Clicking a menu item closes the open menus, so the parent dropdowns are opened again from
    ''' the top down to keep the export submenu visible.
    ''' </summary>
    Private Sub tsm_EXPORT_AUTO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXPORT_AUTO.Click
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXPORT.ShowDropDown()
    End Sub

    ''' <summary>
    ''' The 30-minute item is always set to the opposite of this item's Checked state, so the two
    ''' intervals are not checked together. The menu chain is then reopened down to the auto-export
    ''' submenu.
    ''' </summary>
    Private Sub tsm_EXPORT_AUTO_15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXPORT_AUTO_15.Click
        If Not tsm_EXPORT_AUTO_15.Checked Then
            tsm_EXPORT_AUTO_30.Checked = True
        Else
            tsm_EXPORT_AUTO_30.Checked = False
        End If
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXPORT.ShowDropDown()
        tsm_EXPORT_AUTO.ShowDropDown()
    End Sub

    ''' <summary>
    ''' This mirrors the 15-minute handler: the 15-minute item always ends up with the opposite of
    ''' this item's state, and the same three dropdowns are reopened in order.
    ''' </summary>
    Private Sub tsm_EXPORT_AUTO_30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_EXPORT_AUTO_30.Click
        If Not tsm_EXPORT_AUTO_30.Checked Then
            tsm_EXPORT_AUTO_15.Checked = True
        Else
            tsm_EXPORT_AUTO_15.Checked = False
        End If
        tsm_FUNKTIONEN.ShowDropDown()
        tsm_EXPORT.ShowDropDown()
        tsm_EXPORT_AUTO.ShowDropDown()
    End Sub

End Class
