' Handles menu and toolbar actions of a project form: the payment-terms and bank dialogs of GL, an
' address picker, the QUICKY launcher, list refresh on F3 and the project search box. The
' payment-terms and bank handlers first read the company's GLFIRMA row and, when KZ_FIBU is "E",
' show a warning through ASK instead of the dialog. Messages travel in ASKText as tagged items
' filled by PutItemID. DollarStatus is shared state: it is reset before dialogs and read
' afterwards as their result. Each modal dialog runs with this form disabled, and Finally blocks
' re-enable it.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports combit.ListLabel27
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Security.AccessControl
Imports System.Drawing.Color
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports GL

Partial Friend Class KABPR111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' View handed to SUCHEN by the search box's TextChanged handler; the letter-by-letter search
    ''' runs on it.
    ''' </summary>
    Private dvKABPRO As DataView

    ''' <summary>
    ''' Reads the current company's GLFIRMA row and opens GL.FIZAHLUNGSBED only when KZ_FIBU is not
    ''' "E". If no row is found, the dialog still opens; if the query throws, the error is reported
    ''' and the dialog stays closed.
    ''' </summary>
    Private Sub tsm_FIZahlungsbed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FIZahlungsbed.Click

        'Setzt voraus, dass bereits ein konkreter PH erkannt wurde !!

        Dim cmdDB As New Odbc.OdbcCommand

        Try

            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            ' ODBC binds "?" placeholders by position, so the parameter name is only a label and
            ' the order of Add calls is what counts.
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmdDB.CommandType = CommandType.Text

            ' The shared adapter is pointed at this command, which the Finally block disposes, so
            ' each call sets SelectCommand again before filling.
            daGLFIRMA.SelectCommand = cmdDB

            ' A fresh table per call means Rows(0) is always the row of this query and never a
            ' leftover from an earlier fill.
            dtGLFIRMA = New DataTable
            dtGLFIRMA.Clear()

            'Den neuen Datensatz holen!
            daGLFIRMA.Fill(dtGLFIRMA)

            If dtGLFIRMA.Rows.Count > 0 Then

                ' Only a trimmed value of exactly "E" blocks the dialog; for example " E " blocks,
                ' while an empty field or any other letter lets it open.
                If iBSStr(dtGLFIRMA.Rows(0)("KZ_FIBU")).Trim = "E" Then

                    'Es gibt eine Anbindung an die Finanzbuchhaltung, das Modul darf nicht aufgerufen werden !!

                    ASKText = ""

                    ' Only T0 and B0 get text, so ASK shows a single message with one OK button;
                    ' the empty T1–T5 and B1–B5 items are still written.
                    PutItemID(ASKText, "T0", "Sie können dieses Programm nicht aufrufen, da Sie eine angeschlossene Fianzbuchhaltung haben [-->GLFIRMA]!" & vbCrLf & vbCrLf & _
                                             "Wenden Sie sich bitte an die Finanzbuchhaltung.")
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

                    ' Reset before ASK so no status left by an earlier dialog is taken as this
                    ' dialog's result.
                    DollarStatus = 0

                    'Die ASK-Abfrage starten
                    ASK()

                    'Die Subroutine verlassen
                    Exit Sub

                End If

            End If

        Catch ex As Exception
            ' Leaving here means a failed lookup never opens the dialog; the Finally block still
            ' disposes the command.
            Dim MsgMerker As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, 0, "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        Dim FIZAHLUNGSBED As GL.FIZAHLUNGSBED = New GL.FIZAHLUNGSBED

        FIZAHLUNGSBED.ShowInTaskbar = False

        Try
            ' Disabling the form keeps it from taking input while the dialog runs; Finally
            ' re-enables it even if ShowDialog throws, though Dispose is then skipped.
            Me.Enabled = False

            FIZAHLUNGSBED.ShowDialog()

            FIZAHLUNGSBED.Dispose()


        Catch ex As Exception
            Dim MsgMerker As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, 0, "")
        Finally
            Me.Enabled = True
        End Try

        'Projektnummersuchfeld erhält wieder den Fokus

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Same GLFIRMA check as the payment-terms handler, but it opens GL.FIBANKEN; a change to the
    ''' blocking rule has to be made in both handlers.
    ''' </summary>
    Private Sub tsm_FIBanken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_FIBanken.Click

        'Setzt voraus, dass bereits ein konkreter PH erkannt wurde !!

        Dim cmdDB As New Odbc.OdbcCommand

        Try

            cmdDB.Parameters.Clear()
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM GLFIRMA WHERE FIRMA = ?"
            cmdDB.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = AppVar.FIRMA
            cmdDB.CommandType = CommandType.Text

            daGLFIRMA.SelectCommand = cmdDB

            dtGLFIRMA = New DataTable
            dtGLFIRMA.Clear()

            'Den neuen Datensatz holen!
            daGLFIRMA.Fill(dtGLFIRMA)

            If dtGLFIRMA.Rows.Count > 0 Then

                If iBSStr(dtGLFIRMA.Rows(0)("KZ_FIBU")).Trim = "E" Then

                    'Es gibt eine Anbindung an die Finanzbuchhaltung, das Modul darf nicht aufgerufen werden !!

                    ASKText = ""

                    PutItemID(ASKText, "T0", "Sie können dieses Programm nicht aufrufen, da Sie eine angeschlossene Fianzbuchhaltung haben [-->GLFIRMA]!" & vbCrLf & vbCrLf & _
                                             "Wenden Sie sich bitte an die Finanzbuchhaltung.")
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

                    'Die ASK-Abfrage starten
                    ASK()

                    'Die Subroutine verlassen
                    Exit Sub

                End If

            End If


        Catch ex As Exception
            Dim MsgMerker As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, 0, "")
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then
                cmdDB.Dispose()
            End If
        End Try

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        Dim FIBANKEN As GL.FIBANKEN = New GL.FIBANKEN

        FIBANKEN.ShowInTaskbar = False

        Try
            Me.Enabled = False

            FIBANKEN.ShowDialog()

            FIBANKEN.Dispose()


        Catch ex As Exception
            Dim MsgMerker As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, 0, "")
        Finally
            Me.Enabled = True
        End Try

        'Projektnummersuchfeld erhält wieder den Fokus

        H_NUMMER.Focus()

    End Sub


    ''' <summary>
    ''' _ident is both input and output. When VerboteneVarianten contains "002", the PASUCH search
    ''' supplies the result through DollarStatus. Otherwise GLADRESSEN is opened with the current
    ''' ident and, on OK, returns the chosen one and reports any postal address stored for it.
    ''' </summary>
    Private Sub L_GLADRES(ByRef _ident As Integer)

        'Die globale Adresse:

        'Wenn die VariantennummerSchlüssel in der VerbieteneVarianten zu finden ist, dann wird nur die einfachste Variante der GLADRES angeboten !

        If VerboteneVarianten.IndexOf("002") >= 0 Then

            'Den PH (BAP) suchen:

            Dim BAP As PASUCH

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            BAP = New PASUCH

            BAP.ShowInTaskbar = False

            Try
                Me.Enabled = False

                BAP.ShowDialog()

                BAP.Dispose()

                'OK

            Catch ex As Exception
                Dim MsgMerker As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, 0, "")
                ' On an exception _ident keeps the caller's value.
                Exit Sub
            Finally
                Me.Enabled = True
            End Try

            ' _ident takes whatever DollarStatus holds after PASUCH closes; the reset to 0
            ' afterwards keeps that value from leaking into later checks.
            _ident = DollarStatus
            DollarStatus = 0

        Else

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim GLADRESSEN As GL.GLADRESSEN = Nothing

            Try
                GLADRESSEN = New GL.GLADRESSEN

                GLADRESSEN.EinMitRueckgabe = True

                'Als erstes den ersten Reiter anzeigen !

                GLADRESSEN.EinReiter = ""

                ' The caller's current ident is handed in before the dialog opens.
                GLADRESSEN.EinRueckIDENT = _ident

                ' Only an OK result replaces _ident, using the first column of the returned row;
                ' any other result leaves the caller's value as it was.
                If GLADRESSEN.ShowDialog = Windows.Forms.DialogResult.OK Then

                    _ident = iBSInt(GLADRESSEN.RueckdrGLADRES.ItemArray(0))
                    'Den IDENT zurückgeben !!


                    'Jetzt die Auswertung auf eine Postadresse eine Hinweismeldung geben !!  
                    'Es sei denn die Postadresse ist gleich der Adresse???

                    'Besteht eventuell schon eine Postadresse mit dem IDENT:

                    Dim cmdDB As New Odbc.OdbcCommand

                    Try

                        cmdDB.Parameters.Clear()
                        cmdDB.Connection = cnnPGMDBIBS
                        ' Ordering by ZL gives the address lines in their stored order for the
                        ' joined text below.
                        cmdDB.CommandText = "SELECT * FROM GLADPOST WHERE IDENT = ? ORDER BY ZL"
                        cmdDB.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = _ident
                        cmdDB.CommandType = CommandType.Text

                        daGLADPOST.SelectCommand = cmdDB

                        dtGLADPOST = New DataTable
                        daGLADPOST.Fill(dtGLADPOST)

                        If dtGLADPOST.Rows.Count > 0 Then

                            'Es wurde eine Postadresse gefunden, es folgt eine Meldung:

                            'Die Anschriftentexte zusammenstellen:

                            Dim Anschrift As String = ""

                            ' Lines are joined with CRLF; rows "A" and "B" give "A" & vbCrLf &
                            ' "B", and a single row gives its text alone.
                            For ix As Integer = 0 To dtGLADPOST.Rows.Count - 1

                                If ix = 0 Then
                                    Anschrift = iBSStr(dtGLADPOST.Rows(ix)("TEXT")).Trim
                                Else
                                    'Neuer Text mit einem Zeilenwechesel:
                                    Anschrift = Anschrift & vbCrLf & iBSStr(dtGLADPOST.Rows(ix)("TEXT")).Trim
                                End If

                            Next

                            'Premiere der Verwendung von ASK:
                            'Den Message-Text aufbauen
                            ASKText = ""

                            ' The message only informs; the chosen _ident is kept whatever button
                            ' is pressed.
                            PutItemID(ASKText, "T0", "Bei der Adresse liegt eine Postanschrift vor und wird bei 'Angebot' und 'Rechnung' berücksichtigt.")
                            PutItemID(ASKText, "T1", Anschrift)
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

                            'Die ASK-Abfrage starten
                            ASK()


                        End If

                    Catch ex As Exception
                        ' A failure in the postal lookup is reported but does not undo the ident
                        ' already chosen.
                        Dim MsgMerker As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, 0, "")
                    Finally
                        If Not cmdDB Is Nothing Then
                            cmdDB.Dispose()
                        End If
                    End Try

                End If

            Catch ex As Exception
                Dim MsgMerker As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, 0, "")
            Finally
                ' The Nothing check covers a failing constructor; otherwise the dialog is closed
                ' and disposed even after an exception.
                If Not GLADRESSEN Is Nothing Then
                    GLADRESSEN.Close()
                    GLADRESSEN.Dispose()
                End If
            End Try

        End If

    End Sub

    ''' <summary>
    ''' F9 and the toolbar button both route through the menu item, so the launch logic lives only
    ''' in tsm_QUICKY_Click.
    ''' </summary>
    Private Sub F9_Click(sender As System.Object, e As System.EventArgs) Handles F9.Click
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsb_QUICKY_Click(sender As System.Object, e As System.EventArgs) Handles tsb_QUICKY.Click
        tsm_QUICKY.PerformClick()
    End Sub

    Private Sub tsm_QUICKY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_QUICKY.Click

        'Quicky starten:

        'Ein sichtbares Signal geben

        Dim FrontColor As Color = F9.BackColor

        ' Flash F9 in F8Farbe, then restore the saved color.
        F9.BackColor = F8Farbe

        ' Refresh paints the flash color before Sleep blocks the UI thread for 100 ms; without it
        ' the change would not be seen.
        Me.Refresh()

        Threading.Thread.Sleep(100)

        F9.BackColor = FrontColor

        'Test auf eine Variante ...

        If tsm_SSL_F9.Checked = True Then
            ' With tsm_SSL_F9 checked no QUICKY dialog opens; the last variant is put into tst_VAR
            ' and focused instead.
            tst_VAR.Text = LetzteVariante
            tst_VAR.Focus()
            Exit Sub
        End If

        'Eine Variante bedeutet: Einzelnes Quicky starten-ohne die Toolstrip-User-Einstellungen

        Dim QUICKY As QUICKY = New QUICKY

        ' The launcher receives this form's name and a two-line caption of "111" and the program
        ' title.
        QUICKY.QUICKY_NAM = Me.Name
        QUICKY.QUICKY_BEZ = "111" & vbCrLf & "Projektverwaltung"

        '*****************************************************************************************************************************************************

        QUICKY.ShowInTaskbar = False

        'Enable das eigene Fenster aus: 

        DollarStatus = 0

        Try
            Me.Enabled = False
            'Muss gesetzt sein.

            QUICKY.AutoScroll = True
            ' The dialog takes the same Dock style as SPLITTER_HLI.
            QUICKY.Dock = SPLITTER_HLI.Dock

            QUICKY.ShowInTaskbar = False

            QUICKY.ShowDialog()

            QUICKY.Dispose()

        Catch ex As Exception
            Dim MsgMerker As Fehlermeldung = New Fehlermeldung(New StackTrace, ex, 0, "")
            ' After an exception the DollarStatus and FolgeProgramm checks below are skipped.
            Exit Sub
        Finally
            Me.Enabled = True
        End Try

        'Siehe SSL-Funktion:

        If DollarStatus = 99 Then
            'Dann von der Pre-Verarbeitung:
            DollarStatus = 0
            ' A status of 99 left by the QUICKY dialog triggers L_HOLE_PF; the status is cleared
            ' first so it is not handled twice.
            L_HOLE_PF()
        End If

        '********************************************************************************************************************
        'Neustart der Maske: ... allerdings ohne Auswirkung auf F9-Quicky !!
        '********************************************************************************************************************
        'Quicky-Funktion irgendwo gewünscht?
        If FolgeProgramm = "" Then

            H_NUMMER.Focus()

        Else
            ' A non-empty FolgeProgramm starts the follow-up program before focus returns to the
            ' number field.
            L_AUFRUF_QUICKY()

            H_NUMMER.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Hides the search box unless permanent search is on, reloads the list for the checked display
    ''' mode and then shows the saved project number again.
    ''' </summary>
    Private Sub F3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F3.Click

        '11.05.2022:
        'Die Anzeige über F3 und die Kopfliste bzw. Detailanzeige ist nur mit der globalen Gesamtliste ohne eine sonstige Aktivität möglich !

        If tsm_F_PERM.Checked = False Then
            tstb_SUEIN.Visible = False
            tss_SUEIN.Visible = False
        End If

        ' Saved as a string before the reload; reassigning it afterwards lets L_ANZ_PRO show the
        ' same project in the new list.
        Dim i_GEN_NU As String = CStr(H_NUMMER.Value)

        tstb_SUEIN.Text = ""

        ' If no display mode is checked nothing is reloaded, but L_ANZ_PRO still runs for the
        ' current number.
        If tsm_ANZ_LI.Checked Or tsm_ANZ_GR.Checked Then
            L_PR_LIST()

        ElseIf tsm_ANZ_ST.Checked Then
            L_PR_ST()

        ElseIf tsm_ANZ_AG.Checked Then
            L_PR_AG()

        End If
        'Damit das Datasource auch wieder aktualisiert wird ...:

        H_NUMMER.Value = i_GEN_NU

        L_ANZ_PRO(H_NUMMER.Value)

        H_NUMMER.Focus()

    End Sub

    ''' <summary>
    ''' Moves focus to STANZ in status or client display and to PRANZ in every other mode.
    ''' </summary>
    Private Sub tsm_N_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_N.Click
        '11.05.2022:

        If tsm_ANZ_ST.Checked Or tsm_ANZ_AG.Checked Then
            STANZ.Focus()
        Else
            PRANZ.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Find is refused with a warning in status and client display; otherwise it opens the search
    ''' box.
    ''' </summary>
    Private Sub tsm_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F.Click

        '11.05.2022:
        If tsm_ANZ_ST.Checked Or tsm_ANZ_AG.Checked Then

            ASKText = ""

            PutItemID(ASKText, "T0", "Die Funktion 'Finden' funktioniert nur bei der Projektliste [Nicht bei Anzeige nach Status oder Auftraggeber]!")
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

        ' After a project was created, F3 reloads the list first so the new project can be found;
        ' the flag is then cleared so later finds skip the reload.
        If ProjektanlageMerker Then

            F3.PerformClick()
            ProjektanlageMerker = False

        End If

        tstb_SUEIN.Visible = True
        tss_SUEIN.Visible = True
        tstb_SUEIN.Focus()

    End Sub

    Private Sub tsm_X_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_X.Click

        H_NUMMER.Focus()

    End Sub

    Private Sub tsm_F_ST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F_ST.Click

        ' Reopening the options menu keeps it open after the click, so further options can be
        ' toggled.
        tsm_OPTIONEN.ShowDropDown()

    End Sub

    ''' <summary>
    ''' Besides reopening the menu, the search box and its separator follow the checked state of
    ''' permanent search.
    ''' </summary>
    Private Sub tsm_F_PERM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_F_PERM.Click

        tsm_OPTIONEN.ShowDropDown()

        If tsm_F_PERM.Checked = True Then
            tstb_SUEIN.Visible = True
            tss_SUEIN.Visible = True
        Else
            tstb_SUEIN.Visible = False
            tss_SUEIN.Visible = False
        End If

    End Sub

    Private Sub tstb_SUEIN_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstb_SUEIN.Enter
        ' In whole-term modes (tsm_PRLIST or tsm_F_ST) the hint asks for a complete term and
        ' Enter; otherwise it describes the letter-by-letter search and the "#" prefix.
        If tsm_PRLIST.Checked Then
            iBS_SetStatusText("Kompletten Suchbegriff [Nummer oder Kurzbezeichnung 1 oder 2 oder 3 oder Bauherr] eingeben, dann mit 'Enter' auslösen.")
            Me.Refresh()
        ElseIf tsm_F_ST.Checked Then
            iBS_SetStatusText("Kompletten Suchbegriff [Nummer oder Kurzbezeichnung 1 oder 2 oder 3 oder Bauherr] eingeben, dann mit 'Enter' auslösen.")
            Me.Refresh()
        Else
            iBS_SetStatusText("Suchbegriff 'Buchstabenweise' eingeben, dann mit 'Enter' oder den 'Pfeiltasten' oder 'Strg+N' in der Liste navigieren. Die Eingabe '#' und Suchbegriff sucht nach dem Schema: Beginnt mit...")
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Searches on every keystroke, except in the whole-term modes, which leave this handler at
    ''' once.
    ''' </summary>
    Private Sub tstb_SUEIN_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstb_SUEIN.TextChanged

        '06.04.2023: Suchstring wird alternativ initiiiert:
        If tsm_PRLIST.Checked Or tsm_F_ST.Checked Then Exit Sub

        ' Trimming comes first, so " #ab" is treated as "#ab".
        Dim i_suein_str As String = iBSStr(tstb_SUEIN.Text).Trim
        Dim StarteleLoop As Boolean = True
        Dim iLen As Integer = 0

        If i_suein_str = "" Then Exit Sub

        ' "#abc" becomes "abc" with StarteleLoop True; "abc" searches with StarteleLoop False; "#"
        ' alone or empty text starts no search.
        If i_suein_str.Substring(0, 1) = "#" Then
            'Hier weiß man, dass beliebige Stelle gesucht werden soll: Inhalt:
            iLen = i_suein_str.Length
            If iLen = 1 Then Exit Sub
            StarteleLoop = True
            i_suein_str = i_suein_str.Substring(1, iLen - 1)
        Else
            StarteleLoop = False
        End If

        ' Each keystroke searches dvKABPRO again with the current text and the mode flag.
        SUCHEN(dvKABPRO, i_suein_str, StarteleLoop)

    End Sub

End Class
