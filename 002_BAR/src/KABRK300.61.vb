' Handles the menu and button events of the KABRK300 form: marking the checked invoices in the
' RKANZ grid as paid, starting external programs or web pages, listing users from KAVOR, and
' opening a tax-key dialog. Every user message is built as key/value entries in the shared
' BAR_Global.ASKText string with GL.PutItemID and passed to BAR_Subs.ASK. DollarStatus is set to 0
' before each call, and the handlers branch on its value afterwards. Database reads use ODBC
' commands on cnnPGMKAIBS or cnnPGMDBIBS, attached to form-level data adapters. The payment run
' writes each KABRKO invoice back, collects a log in dtPROT, saves it as a text file in
' BAR_Global.TMPDIR, and reloads the grid through L_RK_LIST.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.IO
Imports Infragistics.Documents.Excel

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Steuerelemente"

#End Region

#Region "Variablen"

#Region "Datenbanken"

#End Region

#End Region

#Region "Events"

    ''' <summary>
    ''' Rechnungen als bezahlt und aus der Anzeige entfernen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub B_ZEIN_Click(sender As Object, e As EventArgs)

        'ALLE rechnungen mit DATUM BEZAHLT versehen

        Dim Gesamt_Summe As Decimal = Nothing
        BAR_Global.ASKText = ""             'Meldung initialisieren

        ' One pass counts the rows whose MARK cell is True and adds up their RSUM values.
        ' Gesamt_Summe starts at 0, because Nothing for a Decimal is its default. The count and
        ' the total are reused unchanged in the confirmation, the final message and the log's
        ' total line.
        Dim anz As Integer = 0              'Anzahl der markierten Rechnungen für die Zahlung
        For Each row As UltraGridRow In RKANZ.Rows
            If row.Cells("MARK").Value = True Then
                anz += 1
                Gesamt_Summe = Gesamt_Summe + GL.iBSDec(row.Cells("RSUM").Value)
            End If
        Next

        Dim typ As String() = Nothing
        Dim din4_bank_nr As Integer = Nothing
        Dim din4_konten_nr As Integer = Nothing

        ' When no row is marked, the handler shows only an information message and returns before
        ' any database work.
        If anz = 0 Then

            BAR_Global.ASKText = ""      'Meldung initialisieren
            GL.PutItemID(BAR_Global.ASKText, "T0", "Es sind keine Rechnungen mit Zahlungseingängen markiert!")
            GL.PutItemID(BAR_Global.ASKText, "T1", "")
            GL.PutItemID(BAR_Global.ASKText, "T2", "")
            GL.PutItemID(BAR_Global.ASKText, "T3", "")
            GL.PutItemID(BAR_Global.ASKText, "T4", "")
            GL.PutItemID(BAR_Global.ASKText, "T5", "")
            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
            GL.PutItemID(BAR_Global.ASKText, "B1", "")
            GL.PutItemID(BAR_Global.ASKText, "B2", "")
            GL.PutItemID(BAR_Global.ASKText, "B3", "")
            GL.PutItemID(BAR_Global.ASKText, "B4", "")
            GL.PutItemID(BAR_Global.ASKText, "B5", "")
            GL.PutItemID(BAR_Global.ASKText, "BI", "I")
            BAR_Global.DollarStatus = 0
            BAR_Subs.ASK()
            Exit Sub
        End If

        BAR_Global.ASKText = ""      'Meldung initialisieren
        GL.PutItemID(BAR_Global.ASKText, "T0", "Sollen die")
        GL.PutItemID(BAR_Global.ASKText, "T1", "")
        ' The total is formatted with the current culture's separators, so 1234.5 becomes
        ' "1.234,50" under a German culture. It is followed by the currency abbreviation from
        ' Kürzel_WE.
        GL.PutItemID(BAR_Global.ASKText, "T2", anz & " markierten Rechnungen [Gesamtbetrag = " & Gesamt_Summe.ToString("###,###,##0.00") & " " & BAR_Global.Kürzel_WE & "]")
        GL.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.PutItemID(BAR_Global.ASKText, "T4", "als bezahlt markiert werden?")
        GL.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "Abbruch und markierte Rechnungen entfernen")
        GL.PutItemID(BAR_Global.ASKText, "B2", "Abbruch und markierte Rechnungen 'nicht' entfernen")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.PutItemID(BAR_Global.ASKText, "BI", "?")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        ' The code acts on the answer from ASK as follows. A status of 2 clears both MARK and the
        ' selection on every marked row and stops. A status of 3 stops and leaves the marks in
        ' place. Any other value goes on to the payment run.
        If BAR_Global.DollarStatus = 2 Then
            'Rechnungen 'nicht' als BEAARBeitet  markieren
            For Each row As UltraGridRow In RKANZ.Rows
                If row.Cells("MARK").Value = True Then
                    row.Selected = False
                    row.Cells("MARK").Value = False
                End If
            Next
            Exit Sub
        ElseIf BAR_Global.DollarStatus = 3 Then
            Exit Sub
        End If

        ' The status text is set and the form is refreshed so the message is painted before the
        ' loop below blocks the UI thread.
        iBS_SetStatusText("Die Rechnungen werden bearbeitet aktiv...")
        Me.Refresh()

        din4_bank_nr = 0
        din4_konten_nr = 0

        ' For type "R", DD_BKR must hold a dotted value such as "3.12", which splits into bank 3
        ' and account 12. A value without a dot leaves typ with a single element, so reading
        ' typ(1) throws.
        If DD_TYP.Value = "R" Then
            typ = DD_BKR.Value.split("."c)

            din4_bank_nr = GL.iBSInt(typ(0))
            din4_konten_nr = GL.iBSInt(typ(1))
        End If

        ' dtPROT is created anew on every run, so the log file contains only the lines from this
        ' run.
        dtPROT = New DataTable("PROT")     'Protokolltabelle
        dtPROT.Columns.Add("TEXT", GetType(String))

        '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
        'jetzt die Zahlungen bearbeiten
        For Each row As UltraGridRow In RKANZ.Rows
            If row.Cells("MARK").Value = True Then
                ' A fresh command is built for each invoice and disposed in the Finally block
                ' below. The adapter's SelectCommand is replaced on every iteration.
                Dim odtcmd As New Odbc.OdbcCommand
                Try
                    With odtcmd
                        .Parameters.Clear()
                        .Connection = cnnPGMKAIBS
                        ' The invoice is looked up by firm (ALF_FNR), type "R" and the trimmed
                        ' RENR cell. The number of rows returned decides which of the three
                        ' branches below runs.
                        .CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = BAR_Global.ALF_FNR
                        .Parameters.Add("TYP", Odbc.OdbcType.Char).Value = "R"
                        .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = GL.iBSStr(row.Cells("RENR").Value).Trim
                        .CommandType = CommandType.Text
                    End With
                    daKABRKO.SelectCommand = odtcmd
                    dtKABRKO = New DataTable()
                    daKABRKO.Fill(dtKABRKO)

                    If dtKABRKO.Rows.Count = 1 Then
                        Try
                            ' The paid amount ZSUMME is set to the full invoice sum RSUMME, and
                            ' ZDATUM is set to today. Update then writes this single changed row
                            ' back through daKABRKO.
                            dtKABRKO.Rows(0).Item("ZSUMME") = GL.iBSDec(dtKABRKO.Rows(0).Item("RSUMME"))
                            dtKABRKO.Rows(0).Item("ZDATUM") = GL.iBSDate(Date.Today)     'Eintragen des Zahlungsdatum
                            daKABRKO.Update(dtKABRKO)           'Update Tabelle KABRKO
                        Catch ex As Exception
                            ' A failed write shows a message, reports the exception through
                            ' GL.Fehlermeldung, and skips to the next invoice. The row keeps its
                            ' MARK, and no log line is written for it.
                            BAR_Global.ASKText = ""      'Meldung initialisieren
                            GL.PutItemID(BAR_Global.ASKText, "T0", "Ausnahme beim Zurückschreiben der Rechnung " & GL.iBSStr(row.Cells("RENR").Value).Trim & "'!")
                            GL.PutItemID(BAR_Global.ASKText, "T1", "Im Anschluß erhalten Sie die erweiterte Fehlermeldung.")
                            GL.PutItemID(BAR_Global.ASKText, "T2", "")
                            GL.PutItemID(BAR_Global.ASKText, "T3", "")
                            GL.PutItemID(BAR_Global.ASKText, "T4", "")
                            GL.PutItemID(BAR_Global.ASKText, "T5", "")
                            GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                            GL.PutItemID(BAR_Global.ASKText, "B1", "")
                            GL.PutItemID(BAR_Global.ASKText, "B2", "")
                            GL.PutItemID(BAR_Global.ASKText, "B3", "")
                            GL.PutItemID(BAR_Global.ASKText, "B4", "")
                            GL.PutItemID(BAR_Global.ASKText, "B5", "")
                            GL.PutItemID(BAR_Global.ASKText, "BI", "I")
                            BAR_Global.DollarStatus = 0
                            BAR_Subs.ASK()
                            Dim comFehler As New GL.Fehlermeldung(New StackTrace, ex, False, "")
                            Continue For
                        End Try

                        drPROT = dtPROT.NewRow

                        ' The log amount is RSUMME times ust_fak, rounded to 2 decimals away from
                        ' zero. For example, 2.345 rounds to 2.35, where the default banker's
                        ' rounding would give 2.34.
                        drPROT.Item("TEXT") = GL.iBSStr(row.Cells("RENR").Value).Trim & " Zahlung = " & (Math.Round(GL.iBSDec(dtKABRKO.Rows(0).Item("RSUMME")) * ust_fak, 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " " & BAR_Global.Kürzel_WE & "[" & GL.iBSStr(row.Cells("TE01").Value).Trim & "]."
                        dtPROT.Rows.Add(drPROT)
                        ' Clearing MARK is done only after the database update succeeded. Rows
                        ' that failed or were not found therefore stay checked.
                        row.Cells("MARK").Value = False     'als Bezahlt markieren

                    ElseIf dtKABRKO.Rows.Count = 0 Then
                        ' No matching invoice: the user is informed, nothing is logged, and the
                        ' row stays marked.
                        BAR_Global.ASKText = ""                          'Meldung initialisieren
                        GL.PutItemID(BAR_Global.ASKText, "T0", "Die Rechnung mit der Nummer '" & GL.iBSStr(row.Cells("RENR").Value).Trim & "' wurde nicht gefunden!")
                        GL.PutItemID(BAR_Global.ASKText, "T1", "")
                        GL.PutItemID(BAR_Global.ASKText, "T2", "")
                        GL.PutItemID(BAR_Global.ASKText, "T3", "")
                        GL.PutItemID(BAR_Global.ASKText, "T4", "")
                        GL.PutItemID(BAR_Global.ASKText, "T5", "")
                        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        GL.PutItemID(BAR_Global.ASKText, "B1", "")
                        GL.PutItemID(BAR_Global.ASKText, "B2", "")
                        GL.PutItemID(BAR_Global.ASKText, "B3", "")
                        GL.PutItemID(BAR_Global.ASKText, "B4", "")
                        GL.PutItemID(BAR_Global.ASKText, "B5", "")
                        GL.PutItemID(BAR_Global.ASKText, "BI", "I")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()
                    ElseIf dtKABRKO.Rows.Count > 1 Then

                        BAR_Global.ASKText = ""           'Meldung initialisieren
                        GL.PutItemID(BAR_Global.ASKText, "T0", "Die Rechnung mit der Nummer '" & GL.iBSStr(row.Cells("RENR").Value).Trim & "' mehrfach!")
                        GL.PutItemID(BAR_Global.ASKText, "T1", "und wird protokolliert!")
                        GL.PutItemID(BAR_Global.ASKText, "T2", "")
                        GL.PutItemID(BAR_Global.ASKText, "T3", "")
                        GL.PutItemID(BAR_Global.ASKText, "T4", "")
                        GL.PutItemID(BAR_Global.ASKText, "T5", "")
                        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                        GL.PutItemID(BAR_Global.ASKText, "B1", "")
                        GL.PutItemID(BAR_Global.ASKText, "B2", "")
                        GL.PutItemID(BAR_Global.ASKText, "B3", "")
                        GL.PutItemID(BAR_Global.ASKText, "B4", "")
                        GL.PutItemID(BAR_Global.ASKText, "B5", "")
                        GL.PutItemID(BAR_Global.ASKText, "BI", "I")
                        BAR_Global.DollarStatus = 0
                        BAR_Subs.ASK()

                        ' One identical log line is added per matching row, so three duplicates
                        ' produce three lines. None of the duplicate rows are updated.
                        For i = 0 To (dtKABRKO.Rows.Count - 1)      'Protokollieren
                            drPROT = dtPROT.NewRow
                            drPROT.Item("TEXT") = "Die Rechnungsnummer " & GL.iBSStr(row.Cells("RENR").Value).Trim & "existiert mehrfach!"
                            dtPROT.Rows.Add(drPROT)
                        Next
                    End If


                Catch ex As Exception

                    ' Any other exception ends the whole handler. Invoices already written stay
                    ' updated, but no log file is produced and the grid is not reloaded.
                    Dim myFehler As New GL.Fehlermeldung(New StackTrace(), ex)
                    Exit Sub
                Finally
                    odtcmd.Dispose()
                    odtcmd = Nothing
                End Try


            End If
        Next
        ' A separator line and the total line close the log. The total is Gesamt_Summe from the
        ' initial count, not a sum of the logged amounts.
        drPROT = dtPROT.NewRow
        drPROT.Item("TEXT") = "--------------------------------"
        dtPROT.Rows.Add(drPROT)
        drPROT = dtPROT.NewRow
        drPROT.Item("TEXT") = "Gesamtsumme   = " & Gesamt_Summe.ToString("###,###,##0.00") & " " & BAR_Global.Kürzel_WE & "."
        dtPROT.Rows.Add(drPROT)

        BAR_Global.ASKText = ""                          'Meldung initialisieren
        ' anz is the count taken before processing.
        GL.PutItemID(BAR_Global.ASKText, "T0", "Es wurden " & anz & " Rechnungen als bezahlt bearbeitet!")
        GL.PutItemID(BAR_Global.ASKText, "T1", "")
        GL.PutItemID(BAR_Global.ASKText, "T2", "Sie erhalten jetzt ein Protokoll der erhaltenen Zahlungen.")
        GL.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.PutItemID(BAR_Global.ASKText, "T4", "")
        GL.PutItemID(BAR_Global.ASKText, "T5", "")
        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "")
        GL.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()


        ' The file name combines the current timestamp and the user name. Colons are replaced with
        ' underscores because Windows file names cannot contain them.
        Dim PROT_NAME As String = BAR_Global.TMPDIR & "\" & "Zahlungseingang_" + GL.iBSDate(DateTime.Now).ToString.Replace(":", "_") & "_" & AppVar.BENUTZER & ".txt"

        'Datei zum Schreiben einrichten
        Dim sw As StreamWriter = File.CreateText(PROT_NAME)
        ' The header line is followed by an empty line, then one line per dtPROT row.
        sw.Write("Protokoll der Zahlungseingänge: " & GL.iBSDate(DateTime.Now).ToString & " von: " & AppVar.BENUTZERNAME & vbCrLf & vbCrLf)
        For Each row As DataRow In dtPROT.Rows
            sw.Write(row("TEXT") & vbCrLf)
        Next
        ' Closing the writer flushes the text to disk before Notepad is started on the same file.
        sw.Close()
        ' The log opens in Notepad as a separate process, and the handler continues without
        ' waiting for it.
        System.Diagnostics.Process.Start("notepad.exe", PROT_NAME)

        ' The grid is reloaded from the database so that invoices now marked as paid reflect their
        ' new state.
        L_RK_LIST()     'Anzeigtabelle neu laden
    End Sub


    ''' <summary>
    ''' Opens the fixed web address through the shell, which hands it to the default browser.
    ''' </summary>
    Private Sub tsm_Miberen_Click(sender As Object, e As EventArgs) Handles tsm_Miberen.Click
        Process.Start("http://www.partner-portal.example")
    End Sub

    ''' <summary>
    ''' This handler opens the same address as tsm_Fenrivia_Click and tsm_Beck_Click.
    ''' </summary>
    Private Sub tsm_Hammer_Click(sender As Object, e As EventArgs)
        Process.Start("http://www.it-service.example/")
    End Sub

    Private Sub tsm_Fenrivia_Click(sender As Object, e As EventArgs) Handles tsm_Fenrivia.Click
        Process.Start("http://www.it-service.example/")
    End Sub

    Private Sub tsm_Beck_Click(sender As Object, e As EventArgs) Handles tsm_Beck.Click
        Process.Start("http://www.it-service.example/")
    End Sub


    ''' <summary>
    ''' Asks for confirmation, then starts the program whose path is in BAR_EXE.Text and closes this
    ''' form.
    ''' </summary>
    Private Sub tsm_BAR_EXE_Click(sender As Object, e As EventArgs) Handles tsm_BAR_EXE.Click

        BAR_Global.ASKText = ""     'Meldung initialisieren
        GL.PutItemID(BAR_Global.ASKText, "T0", "Die Bauauftragsrechnung für das Verzeichnis 'I:\IBS\KA\DOTNET' wird jetzt ausgeführt")
        GL.PutItemID(BAR_Global.ASKText, "T1", "und das Programm an diesem PC beendet.")
        GL.PutItemID(BAR_Global.ASKText, "T2", "Beachten Sie bitte, daß alle anderen Anwender der Bauauftragsrechnung auch das Programm beenden!")
        GL.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.PutItemID(BAR_Global.ASKText, "T4", "Den Download mit 'Ausführen' starten.")
        GL.PutItemID(BAR_Global.ASKText, "T5", "Anschließend entpacken nach 'X:\DOTNET\iBSBAR' [X=Laufwerk 'I' oder 'K'... .].")
        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
        GL.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        ' Any status above 1 cancels. Only 0 or 1 lets the program start.
        If BAR_Global.DollarStatus > 1 Then
            Exit Sub
        End If
        ' The external program is started before Me.Close, so it runs on after this form is gone.
        System.Diagnostics.Process.Start(BAR_EXE.Text)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Same confirmation and start sequence as tsm_BAR_EXE_Click, but it starts the path held in
    ''' IBSBAR_EXE.Text.
    ''' </summary>
    Private Sub tsm_IBSBAR_EXE_Click(sender As Object, e As EventArgs) Handles tsm_IBSBAR_EXE.Click

        BAR_Global.ASKText = ""     'Meldung initialisieren
        GL.PutItemID(BAR_Global.ASKText, "T0", "Die Bauauftragsrechnung für das Verzeichnis 'I:\DOTNET\iBSBAR' wird jetzt ausgeführt")
        GL.PutItemID(BAR_Global.ASKText, "T1", "und das Programm an diesem PC beendet.")
        GL.PutItemID(BAR_Global.ASKText, "T2", "Beachten Sie bitte, daß alle anderen Anwender der Bauauftragsrechnung auch das Programm beenden!")
        GL.PutItemID(BAR_Global.ASKText, "T3", "")
        GL.PutItemID(BAR_Global.ASKText, "T4", "Den Download mit 'Ausführen' starten.")
        GL.PutItemID(BAR_Global.ASKText, "T5", "Anschließend entpacken nach 'X:\DOTNET\iBSBAR' [X=Laufwerk 'I' oder 'K'... .].")
        GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
        GL.PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
        GL.PutItemID(BAR_Global.ASKText, "B2", "")
        GL.PutItemID(BAR_Global.ASKText, "B3", "")
        GL.PutItemID(BAR_Global.ASKText, "B4", "")
        GL.PutItemID(BAR_Global.ASKText, "B5", "")
        GL.PutItemID(BAR_Global.ASKText, "BI", "I")
        BAR_Global.DollarStatus = 0
        BAR_Subs.ASK()

        If BAR_Global.DollarStatus > 1 Then
            Exit Sub
        End If
        System.Diagnostics.Process.Start(IBSBAR_EXE.Text)
        Me.Close()
    End Sub


    ''' <summary>
    ''' The help menu item only refreshes the list of active users in DD_AKTIV.
    ''' </summary>
    Private Sub tsm_HILFE_Click(sender As Object, e As EventArgs) Handles tsm_HILFE.Click
        L_AKTIVE_USER()     'warten Sie bitte
    End Sub

    ''' <summary>
    ''' Reads all KAVOR rows for the program key "BARSTART", ordered by BENUTZER, and puts each user
    ''' name into the DD_AKTIV dropdown.
    ''' </summary>
    Private Sub L_AKTIVE_USER()

        Dim temp_var As String = ""
        Dim odtcmd As New Odbc.OdbcCommand
        odtcmd.Parameters.Clear()
        Try
            With odtcmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? ORDER BY BENUTZER"
                .Parameters.Add("PROGRAMM", Odbc.OdbcType.Char).Value = "BARSTART"
                .CommandType = CommandType.Text
            End With
            daKAVOR.SelectCommand = odtcmd
            ' dtKAVOR is cleared before filling, so repeated calls do not pile up rows from
            ' earlier loads.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)
            ' With no matching rows, the dropdown keeps whatever items and text it already had.
            If dtKAVOR.Rows.Count > 0 Then
                DD_AKTIV.Items.Clear()
                For Each DTKAVOR_ROW As DataRow In dtKAVOR.Rows
                    ' Only the first row sets temp_var, so the dropdown shows the user that sorts
                    ' first in the database's order. For example, with users MAIER and BAUER it
                    ' shows BAUER.
                    If temp_var = "" Then
                        temp_var = DTKAVOR_ROW("BENUTZER")
                    End If
                    DD_AKTIV.Items.Add(DTKAVOR_ROW("BENUTZER"))
                Next
                DD_AKTIV.Text = temp_var
            End If
        Catch ex As Exception
            ' Errors are reported through GL.Fehlermeldung and not rethrown. The command is still
            ' disposed in Finally.
            Dim myFehler As New GL.Fehlermeldung(New StackTrace, ex)
        Finally
            odtcmd.Dispose()
        End Try

    End Sub


    Private Sub ME_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

        If Me.Modal = True Then
        End If

    End Sub

#End Region

#Region "MENÜ Events"

    ''' <summary>
    ''' Checks the firm settings in GLFIRMA first, then opens the FISTEUERSCHLUESSEL dialog modally.
    ''' </summary>
    Private Sub tsm_FISteuerschluessel_Click(sender As Object, e As EventArgs) Handles tsm_FISteuerschluessel.Click

        Dim odtcmd As New Odbc.OdbcCommand
        Try
            With odtcmd
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
                ' This lookup uses AppVar.FIRMA on the cnnPGMDBIBS connection, not the ALF_FNR
                ' value used for invoices.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
                .CommandType = CommandType.Text
            End With
            daGLFIRMA.SelectCommand = odtcmd
            dtGLFIRMA = New DataTable()
            dtGLFIRMA.Clear()
            daGLFIRMA.Fill(dtGLFIRMA)
            ' If GLFIRMA has no row for the firm, no check is made and the dialog still opens.
            If dtGLFIRMA.Rows.Count > 0 Then
                ' A KZ_FIBU value of "E", after trimming, blocks the dialog with a warning
                ' message.
                If GL.iBSStr(dtGLFIRMA.Rows(0).Item("KZ_FIBU")).Trim = "E" Then           'Fibu angeschlossen

                    BAR_Global.ASKText = ""      'Meldung initialisieren
                    GL.PutItemID(BAR_Global.ASKText, "T0", "Sie können dieses Programm nicht aufrufen, da Sie eine angeschlossene Fianzbuchhaltung haben [-->GLFIRMA]!" & vbCrLf & vbCrLf & _
                                                       "Wenden Sie sich bitte an die Finanzbuchhaltung.")
                    GL.PutItemID(BAR_Global.ASKText, "T1", "")
                    GL.PutItemID(BAR_Global.ASKText, "T2", "")
                    GL.PutItemID(BAR_Global.ASKText, "T3", "")
                    GL.PutItemID(BAR_Global.ASKText, "T4", "")
                    GL.PutItemID(BAR_Global.ASKText, "T5", "")
                    GL.PutItemID(BAR_Global.ASKText, "B0", "OK")
                    GL.PutItemID(BAR_Global.ASKText, "B1", "")
                    GL.PutItemID(BAR_Global.ASKText, "B2", "")
                    GL.PutItemID(BAR_Global.ASKText, "B3", "")
                    GL.PutItemID(BAR_Global.ASKText, "B4", "")
                    GL.PutItemID(BAR_Global.ASKText, "B5", "")
                    GL.PutItemID(BAR_Global.ASKText, "BI", "W")
                    BAR_Global.DollarStatus = 0
                    BAR_Subs.ASK()
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            ' If the settings query fails, the handler stops before the dialog is shown.
            Dim myFehler As New GL.Fehlermeldung(New StackTrace, ex)
            Exit Sub
        Finally
            odtcmd.Dispose()
            odtcmd = Nothing
        End Try


        Cursor.Current = Cursors.WaitCursor
        Dim FM As New GL.FISTEUERSCHLUESSEL

        FM.ShowInTaskbar = False

        Try
            ' The form is disabled while the dialog is open. Finally re-enables it even if
            ' ShowDialog throws.
            Me.Enabled = False
            FM.ShowDialog()
            ' Forms shown with ShowDialog are not disposed when closed, so the dialog is disposed
            ' explicitly here.
            FM.Dispose()

        Catch ex As Exception
            Dim myFehler As New GL.Fehlermeldung(New StackTrace, ex)
        Finally
            Me.Enabled = True
        End Try

        'Fokus setzen
        H_RNR.Focus()


    End Sub

#End Region

End Class
