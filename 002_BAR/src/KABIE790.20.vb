' Imports single records from a tagged item string into the user-settings and print-preset tables,
' and exports the booking rows of one cost center as item-string lines. Each import clears its
' working table, builds one row by reading fields with GetItemID, and writes it with the table's
' data adapter. Each result is counted in a shared OK or NO counter, and KAUSERZ failures also add
' a line to dtPROTO. The export queries FIBUCH by the value of KST_FIBUCH, passes one flattened
' line per row to sw.WriteLine, and closes with a protocol line giving the row count.
Imports VB = Microsoft.VisualBasic
Imports GL
Imports System.IO

Partial Friend Class KABIE790
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds one KAUSERZ row from the item string: the user, ten company/project pairs numbered 1
    ''' to 9 then 0, ten PRO/BEZ pairs, U_VERSION and DATEN. Company fields go through iBSInt and
    ''' all other fields are trimmed strings.
    ''' </summary>
    Private Sub L_IMPORT_KAUSERZ(ByVal _x As String)
        ' Stays empty until BENUTZER has been read, so a failure before that point logs the name
        ' as ''.
        Dim _n As String = ""
        Try
            ' Clearing first leaves only this call's row in the table when the adapter's Update
            ' runs.
            If dtKAUSERZ.Rows.Count > 0 Then
                dtKAUSERZ.Clear()
            End If
        Catch ex As Exception

        End Try
        Try
            Dim drNEW As DataRow

            drNEW = dtKAUSERZ.NewRow
            drNEW("BENUTZER") = iBSStr(GetItemID(_x, "BENUTZER")).Trim
            _n = iBSStr(GetItemID(_x, "BENUTZER")).Trim
            drNEW("P1_FIRMA") = iBSInt(GetItemID(_x, "P1_FIRMA"))
            drNEW("P1_PROJEKT") = iBSStr(GetItemID(_x, "P1_PROJEKT")).Trim
            drNEW("P2_FIRMA") = iBSInt(GetItemID(_x, "P2_FIRMA"))
            drNEW("P2_PROJEKT") = iBSStr(GetItemID(_x, "P2_PROJEKT")).Trim
            drNEW("P3_FIRMA") = iBSInt(GetItemID(_x, "P3_FIRMA"))
            drNEW("P3_PROJEKT") = iBSStr(GetItemID(_x, "P3_PROJEKT")).Trim
            drNEW("P4_FIRMA") = iBSInt(GetItemID(_x, "P4_FIRMA"))
            drNEW("P4_PROJEKT") = iBSStr(GetItemID(_x, "P4_PROJEKT")).Trim
            drNEW("P5_FIRMA") = iBSInt(GetItemID(_x, "P5_FIRMA"))
            drNEW("P5_PROJEKT") = iBSStr(GetItemID(_x, "P5_PROJEKT")).Trim
            drNEW("P6_FIRMA") = iBSInt(GetItemID(_x, "P6_FIRMA"))
            drNEW("P6_PROJEKT") = iBSStr(GetItemID(_x, "P6_PROJEKT")).Trim
            drNEW("P7_FIRMA") = iBSInt(GetItemID(_x, "P7_FIRMA"))
            drNEW("P7_PROJEKT") = iBSStr(GetItemID(_x, "P7_PROJEKT")).Trim
            drNEW("P8_FIRMA") = iBSInt(GetItemID(_x, "P8_FIRMA"))
            drNEW("P8_PROJEKT") = iBSStr(GetItemID(_x, "P8_PROJEKT")).Trim
            drNEW("P9_FIRMA") = iBSInt(GetItemID(_x, "P9_FIRMA"))
            drNEW("P9_PROJEKT") = iBSStr(GetItemID(_x, "P9_PROJEKT")).Trim
            drNEW("P0_FIRMA") = iBSInt(GetItemID(_x, "P0_FIRMA"))
            drNEW("P0_PROJEKT") = iBSStr(GetItemID(_x, "P0_PROJEKT")).Trim

            drNEW("F1_PRO") = iBSStr(GetItemID(_x, "F1_PRO")).Trim
            drNEW("F1_BEZ") = iBSStr(GetItemID(_x, "F1_BEZ")).Trim
            drNEW("F2_PRO") = iBSStr(GetItemID(_x, "F2_PRO")).Trim
            drNEW("F2_BEZ") = iBSStr(GetItemID(_x, "F2_BEZ")).Trim
            drNEW("F3_PRO") = iBSStr(GetItemID(_x, "F3_PRO")).Trim
            drNEW("F3_BEZ") = iBSStr(GetItemID(_x, "F3_BEZ")).Trim
            drNEW("F4_PRO") = iBSStr(GetItemID(_x, "F4_PRO")).Trim
            drNEW("F4_BEZ") = iBSStr(GetItemID(_x, "F4_BEZ")).Trim
            drNEW("F5_PRO") = iBSStr(GetItemID(_x, "F5_PRO")).Trim
            drNEW("F5_BEZ") = iBSStr(GetItemID(_x, "F5_BEZ")).Trim
            drNEW("F6_PRO") = iBSStr(GetItemID(_x, "F6_PRO")).Trim
            drNEW("F6_BEZ") = iBSStr(GetItemID(_x, "F6_BEZ")).Trim
            drNEW("F7_PRO") = iBSStr(GetItemID(_x, "F7_PRO")).Trim
            drNEW("F7_BEZ") = iBSStr(GetItemID(_x, "F7_BEZ")).Trim
            drNEW("F8_PRO") = iBSStr(GetItemID(_x, "F8_PRO")).Trim
            drNEW("F8_BEZ") = iBSStr(GetItemID(_x, "F8_BEZ")).Trim
            drNEW("F9_PRO") = iBSStr(GetItemID(_x, "F9_PRO")).Trim
            drNEW("F9_BEZ") = iBSStr(GetItemID(_x, "F9_BEZ")).Trim
            drNEW("F0_PRO") = iBSStr(GetItemID(_x, "F0_PRO")).Trim
            drNEW("F0_BEZ") = iBSStr(GetItemID(_x, "F0_BEZ")).Trim

            drNEW("U_VERSION") = iBSStr(GetItemID(_x, "U_VERSION")).Trim
            drNEW("DATEN") = iBSStr(GetItemID(_x, "DATEN")).Trim
            ' Rows.Add marks the row as Added, so daKAUSERZ.Update sends it through the adapter's
            ' insert command.
            dtKAUSERZ.Rows.Add(drNEW)
        Catch ex As Exception
            ' A failure while building the row is passed to Fehlermeldung and logged. Exit Sub
            ' then skips the Update, so the record counts only in KAUSERZ_NO.
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Der Benutzer (Tabelle=KAUSERZ) '" & _n & "' wurde nicht überschrieben!"
            dtPROTO.Rows.Add(drPROTO)
            KAUSERZ_NO = KAUSERZ_NO + 1
            Exit Sub
        End Try
        Try
            ' An Update failure is counted and logged with the same text as a build failure, but
            ' no Fehlermeldung is created here.
            daKAUSERZ.Update(dtKAUSERZ)
            KAUSERZ_OK = KAUSERZ_OK + 1
        Catch ex As Exception
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Der Benutzer (Tabelle=KAUSERZ) '" & _n & "' wurde nicht überschrieben!"
            dtPROTO.Rows.Add(drPROTO)
            KAUSERZ_NO = KAUSERZ_NO + 1
        End Try
    End Sub
    ''' <summary>
    ''' Imports one print-preset record the same way as L_IMPORT_KAUSERZ. A record that is not
    ''' written counts in KAVOR_NO and writes no protocol line of its own.
    ''' </summary>
    Private Sub L_IMPORT_KAVOR(ByVal _x As String)
        Dim _n As String = ""
        Try
            If dtKAVOR.Rows.Count > 0 Then
                dtKAVOR.Clear()
            End If
        Catch ex As Exception

        End Try
        Try
            Dim drNEW As DataRow

            ' Only three fields are read: BENUTZER, PROGRAMM and DRVOR.
            drNEW = dtKAVOR.NewRow
            drNEW("BENUTZER") = iBSStr(GetItemID(_x, "BENUTZER")).Trim
            _n = iBSStr(GetItemID(_x, "BENUTZER")).Trim
            drNEW("PROGRAMM") = iBSStr(GetItemID(_x, "PROGRAMM")).Trim
            drNEW("DRVOR") = iBSStr(GetItemID(_x, "DRVOR")).Trim

            dtKAVOR.Rows.Add(drNEW)
        Catch ex As Exception
            ' As in L_IMPORT_KAUSERZ, a build failure skips the Update.
            Dim st As StackTrace = New StackTrace
            Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            KAVOR_NO = KAVOR_NO + 1
            Exit Sub
        End Try
        Try
            daKAVOR.Update(dtKAVOR)
            KAVOR_OK = KAVOR_OK + 1
        Catch ex As Exception
            KAVOR_NO = KAVOR_NO + 1
        End Try
    End Sub

    ''' <summary>
    ''' Shows a wait cursor and status text while exporting, and steps the progress bar once per
    ''' row. L_PB_ANZ("EIN", 6) is paired with L_PB_ANZ("AUS", 0) at the end.
    ''' </summary>
    Private Sub L_EXPORT_FIBUCH()
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Datenbankabfrage Buchungstabelle aktiv...")
        Refresh()
        L_PB_ANZ("EIN", 6)
        Using cmdDB As New System.Data.Odbc.OdbcCommand
            Try
                cmdDB.Parameters.Clear()
                cmdDB.Connection = cnnPGMDBIBS
                ' ODBC binds "?" placeholders by position, so it is the order of the added
                ' parameters that counts, not their names.
                cmdDB.CommandText = "SELECT * FROM FIBUCH WHERE KOSTENSTELLE = ?"
                cmdDB.Parameters.Add("KOSTENSTELLE", Odbc.OdbcType.Int).Value = iBSInt(KST_FIBUCH.Value)
                cmdDB.CommandType = System.Data.CommandType.Text
                daFIBUCH.SelectCommand = cmdDB
                dtFIBUCH.Clear()
                ' A new table takes its columns from whatever SELECT * returns. If Fill throws,
                ' the table stays empty and the run takes the not-found branch below.
                dtFIBUCH = New DataTable
                daFIBUCH.Fill(dtFIBUCH)
            Catch ex As Exception
                Dim st As StackTrace = New StackTrace
                Dim fm As Fehlermeldung = New Fehlermeldung(st, ex, False, "")
            End Try
        End Using
        ' With no rows nothing is written and the protocol notes 0 records. The user gets a single
        ' OK message and focus returns to the field.
        If dtFIBUCH.Rows.Count = 0 Then
            ASKText = ""
            ' Only T0 and B0 carry text; every other message and button key is set empty.
            PutItemID(ASKText, "T0", "Die Kostenstelle '" & iBSInt(KST_FIBUCH.Value) & "' ist nicht vorhanden!")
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
            KST_FIBUCH.Focus()
        End If
        ' After the not-found message the loop runs zero times. liste is reset to "FIBUCH" for
        ' each row, and then every column is stored under its column name.
        For i As Integer = 0 To dtFIBUCH.Rows.Count - 1
            liste = "FIBUCH"
            UPB.PerformStep()
            For Each column As DataColumn In dtFIBUCH.Columns
                ' A column that cannot be read or stored is skipped silently, and the rest of the
                ' row is still written.
                Try
                    spalte = column.ToString
                    ' CRLF must be replaced before CR and LF. For example, "a" CRLF "b" becomes
                    ' "a|b", whereas replacing LF first would leave the CR and give "a||b". Trim
                    ' runs first, so leading and trailing breaks are dropped.
                    satz = iBSStr(dtFIBUCH.Rows(i)(column)).Trim.Replace(vbCrLf, "|").Replace(vbCr, "|").Replace(vbLf, "|")
                    PutItemID(liste, spalte, satz)
                Catch ex As Exception
                End Try
            Next
            ' Each database row becomes exactly one output line, because the embedded line breaks
            ' were replaced above.
            sw.WriteLine(liste)
        Next
        drPROTO = dtPROTO.NewRow
        ' The count is the number of queried rows, including rows in which some columns were
        ' skipped.
        drPROTO("TEXT") = "Export Buchungsdaten (FIBUCH) mit '" & dtFIBUCH.Rows.Count & "' Datensätzen."
        dtPROTO.Rows.Add(drPROTO)
        iBS_SetStatusText("")
        Refresh()
        Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)
    End Sub
End Class
