' Handles the per-field behaviour of the KAL280 form. Input fields and output checkboxes highlight
' themselves on focus and show a status-bar hint, and Up, Down and Enter move focus along a fixed
' chain. Two buttons open the KAL250TX picker: a non-empty VerbindungsOffizier after it closes is
' taken as the chosen text number, which is then looked up in GLRTFTEXT or KASTEX depending on
' RTF_AKTIV. Other handlers run an address picker, build the info-file path from the global KAVOR
' settings, and link the e-mail and PDF checkboxes.
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports GL
Imports VB = Microsoft.VisualBasic

Partial Public Class KAL280
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' All the text-field Enter handlers here (ANLAGEN, KOMMENTAR, BIETER, H_ASTICH, H_ESTICH) call
    ''' L_SCHALTEN before applying the active colour pair FARBE_AKT_V/FARBE_AKT_H. The matching
    ''' Leave handler restores FARBE_ANZ_V/FARBE_ANZ_H and clears the hint.
    ''' </summary>
    Private Sub ANLAGEN_Enter(sender As System.Object, e As System.EventArgs) Handles ANLAGEN.Enter

        L_SCHALTEN()

        ANLAGEN.ForeColor = FARBE_AKT_V
        ANLAGEN.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Beigefügte Anlagen")

    End Sub

    ''' <summary>
    ''' Up goes back to VERGABEART, while Down and Enter both go on to KOMMENTAR. e.Handled is never
    ''' set, so the key still reaches the control after focus moves.
    ''' </summary>
    Private Sub ANLAGEN_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles ANLAGEN.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                VERGABEART.Focus()
                Exit Sub

            Case Keys.Down

                KOMMENTAR.Focus()
                Exit Sub

            ' These keys and F16 are listed with empty bodies. Visual Basic cases do not fall
            ' through, so they just keep the control's default handling.
            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter

                KOMMENTAR.Focus()
                Exit Sub

            Case Keys.F16

        End Select

    End Sub

    Private Sub ANLAGEN_Leave(sender As System.Object, e As System.EventArgs) Handles ANLAGEN.Leave

        ANLAGEN.ForeColor = FARBE_ANZ_V
        ANLAGEN.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

    End Sub

    Private Sub KOMMENTAR_Enter(sender As System.Object, e As System.EventArgs) Handles KOMMENTAR.Enter

        L_SCHALTEN()

        KOMMENTAR.ForeColor = FARBE_AKT_V
        KOMMENTAR.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Beliebiger Kommentar...")

    End Sub

    ''' <summary>
    ''' KOMMENTAR sits between ANLAGEN above and CB_PDF below in the arrow-key chain.
    ''' </summary>
    Private Sub KOMMENTAR_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles KOMMENTAR.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                ANLAGEN.Focus()
                Exit Sub

            Case Keys.Down

                CB_PDF.Focus()
                Exit Sub

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter

                CB_PDF.Focus()
                Exit Sub

            Case Keys.F16

        End Select

    End Sub

    Private Sub KOMMENTAR_Leave(sender As System.Object, e As System.EventArgs) Handles KOMMENTAR.Leave

        KOMMENTAR.ForeColor = FARBE_ANZ_V
        KOMMENTAR.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")

    End Sub

    ''' <summary>
    ''' Ignored while StartMerker is True. Otherwise, if VerboteneVarianten contains "002", the user
    ''' gets a one-button message and the address picker does not open.
    ''' </summary>
    Private Sub B_BMA_Click(sender As Object, e As EventArgs) Handles B_BMA.Click

        If StartMerker = True Then

            Exit Sub

        End If

        If VerboteneVarianten.IndexOf("002") >= 0 Then

            ' The message is built as a keyed item string through PutItemID: text lines T0 to T5,
            ' button captions B0 to B5, and BI, which gets "!" here and "W" in tsm_INFO. ASKText
            ' is emptied first so only the keys set here are present.
            ASKText = ""

            PutItemID(ASKText, "T0", "Auf dieses Programm haben Sie leider keinen Zugriff!")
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

            ' DollarStatus is set to 0 directly before ASK in both message paths of this file.
            DollarStatus = 0
            ASK()

            Exit Sub

        End If

        ' AID stays 0 and is handed to the dialog as EinRueckIDENT.
        Dim AID As Integer

        AID = 0

        Cursor.Current = Cursors.WaitCursor

        Dim Adr As GL.GLADRESSEN = Nothing

        Try

            ' The address dialog is set to return its selection, with multiple selection allowed.
            ' RueckIDENTmehrfach is split on ";" into the form-level AdressAuswahl, and only the
            ' first entry is loaded. For example, "17;42" gives AdressAuswahl = {"17","42"} and
            ' calls L_LESE_AD(17, "BI").
            Adr = New GL.GLADRESSEN
            Adr.EinMitRueckgabe = True
            Adr.EinRueckIDENT = AID
            Adr.EinReiter = ""
            Adr.EinMehrfachRueckgabe = True

            If Adr.ShowDialog() = Windows.Forms.DialogResult.OK Then

                AdressAuswahl = Adr.RueckIDENTmehrfach.Split(CType(";", Char))

                Call L_LESE_AD(iBSInt(AdressAuswahl(0)), "BI")

            End If

        Catch ex As Exception

            ' Errors are passed to Fehlermeldung. The Finally block closes and disposes the dialog
            ' on every path, and the Nothing check covers a failure inside the GLADRESSEN
            ' constructor.
            Dim ST As New StackTrace() : Dim FM As New Fehlermeldung(ST, ex, False, "")

        Finally

            If Not Adr Is Nothing Then

                Adr.Close() : Adr.Dispose()

            End If

        End Try

    End Sub

    Private Sub BIETER_Enter(sender As Object, e As EventArgs) Handles BIETER.Enter

        L_SCHALTEN()

        BIETER.ForeColor = FARBE_AKT_V
        BIETER.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Adresse des Anbieters.")
        ' Refresh repaints the form at once, so the colour change and status text show before the
        ' event returns.
        Refresh()

    End Sub

    Private Sub BIETER_Leave(sender As Object, e As EventArgs) Handles BIETER.Leave

        BIETER.ForeColor = FARBE_ANZ_V
        BIETER.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' VerbindungsOffizier is cleared before the KAL250TX dialog opens, so only a value set while
    ''' the dialog is up counts as a selection. The form is disabled while the dialog is shown, and
    ''' the Finally block re-enables it even if ShowDialog throws.
    ''' </summary>
    Private Sub B_ANFANG_Click(sender As Object, e As EventArgs) Handles B_ANFANG.Click

        Cursor.Current = Cursors.WaitCursor

        VerbindungsOffizier = ""

        Dim TX As New KAL250TX

        TX.ShowInTaskbar = False

        Try

            Enabled = False
            TX.ShowDialog()
            TX.Dispose()

        Catch ex As Exception

            Dim ST As New StackTrace() : Dim FM As New Fehlermeldung(ST, ex, False, "")

        Finally

            Enabled = True

        End Try

        ' Still empty means nothing was chosen, so the start-text fields stay untouched.
        If VerbindungsOffizier = "" Then

            Exit Sub

        End If

        ' RTF_AKTIV selects the source. With it set, GLRTFTEXT is read on cnnPGMDBIBS with
        ' PROGRAMM "BAR-" plus the number and LFDNR 0, so number 12 looks up "BAR-12". Otherwise
        ' KASTEX is read on cnnPGMKAIBS with FIRMA 0 and NUMMER equal to the number.
        If RTF_AKTIV = True Then

            Dim CMD As New OdbcCommand

            Try

                CMD.Connection = cnnPGMDBIBS

                CMD.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"

                CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & VerbindungsOffizier
                CMD.Parameters.Add("LFDNR", OdbcType.Int).Value = 0

                CMD.CommandType = CommandType.Text

                daGLRTFTEXT.SelectCommand = CMD

                ' A fresh DataTable is filled each time, so rows from an earlier lookup cannot be
                ' reused by mistake.
                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)

                ' With no matching row the method leaves before touching the fields. Exit Sub
                ' inside Try still runs Finally, which disposes the command, and
                ' VerbindungsOffizier keeps its value until the next click clears it.
                If dtGLRTFTEXT.Rows.Count = 0 Then

                    Exit Sub

                End If

            Catch ex As Exception

                Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")

            Finally

                If Not CMD Is Nothing Then CMD.Dispose() : CMD = Nothing

            End Try

            ' This block has an empty Catch. If the query above failed and no row exists, the
            ' Rows(0) access throws here and both fields keep their previous contents.
            Try

                ' In the RTF case the BEZ column goes to the Value of H_ASTICH, and the picked
                ' number itself goes to H_ATXNR.
                H_ASTICH.Value = dtGLRTFTEXT.Rows(0).Item("BEZ")

                H_ATXNR.Value = VerbindungsOffizier

            Catch ex As Exception

            End Try

        Else

            Dim CMD As New OdbcCommand

            Try

                CMD.Connection = cnnPGMKAIBS

                CMD.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"

                CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = VerbindungsOffizier

                CMD.CommandType = CommandType.Text

                daKASTEX.SelectCommand = CMD

                dtKASTEX = New DataTable
                daKASTEX.Fill(dtKASTEX)

                If dtKASTEX.Rows.Count = 0 Then

                    Exit Sub

                End If

            Catch ex As Exception

                ' Unlike the RTF branch, the KASTEX branch leaves on a query error, so the Rows(0)
                ' reads below only run after a successful fill with at least one row.
                Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub

            Finally

                If Not CMD Is Nothing Then CMD.Dispose() : CMD = Nothing

            End Try

            ' STICH becomes the visible text and NUMMER the stored number, both converted with
            ' iBSStr and trimmed because the columns may carry padding.
            H_ASTICH.Text = iBSStr(dtKASTEX.Rows(0).Item("STICH")).Trim()

            H_ATXNR.Value = iBSStr(dtKASTEX.Rows(0).Item("NUMMER")).Trim()

        End If

        ' Cleared only on the paths that reach here, that is, after the fields were filled.
        VerbindungsOffizier = ""

    End Sub

    Private Sub H_ASTICH_Enter(sender As Object, e As EventArgs) Handles H_ASTICH.Enter

        L_SCHALTEN()

        H_ASTICH.ForeColor = FARBE_AKT_V
        H_ASTICH.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Anfangstexte der Ausschreibung.")
        Refresh()

    End Sub

    Private Sub H_ASTICH_Leave(sender As Object, e As EventArgs) Handles H_ASTICH.Leave

        H_ASTICH.ForeColor = FARBE_ANZ_V
        H_ASTICH.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

    ''' <summary>
    ''' Same sequence as B_ANFANG_Click, but the chosen text goes into the end-text fields H_ESTICH
    ''' and H_ETXNR.
    ''' </summary>
    Private Sub B_ENDE_Click(sender As Object, e As EventArgs) Handles B_ENDE.Click

        Cursor.Current = Cursors.WaitCursor

        VerbindungsOffizier = ""

        Dim TX As New KAL250TX

        TX.ShowInTaskbar = False

        Try

            Enabled = False
            TX.ShowDialog()
            TX.Dispose()

        Catch ex As Exception

            Dim ST As New StackTrace() : Dim FM As New Fehlermeldung(ST, ex, False, "")

        Finally

            Enabled = True

        End Try

        If VerbindungsOffizier = "" Then

            Exit Sub

        End If

        If RTF_AKTIV = True Then

            Dim CMD As New OdbcCommand

            Try

                CMD.Connection = cnnPGMDBIBS

                CMD.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ? AND LFDNR = ?"

                CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "BAR-" & VerbindungsOffizier
                CMD.Parameters.Add("LFDNR", OdbcType.Int).Value = 0

                CMD.CommandType = CommandType.Text

                daGLRTFTEXT.SelectCommand = CMD

                dtGLRTFTEXT = New DataTable
                daGLRTFTEXT.Fill(dtGLRTFTEXT)

                If dtGLRTFTEXT.Rows.Count = 0 Then

                    Exit Sub

                End If

            Catch ex As Exception

                Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")

            Finally

                If Not CMD Is Nothing Then CMD.Dispose() : CMD = Nothing

            End Try

            Try

                H_ESTICH.Value = dtGLRTFTEXT.Rows(0).Item("BEZ")

                H_ETXNR.Value = VerbindungsOffizier

            Catch ex As Exception

            End Try

        Else

            Dim CMD As New OdbcCommand

            Try

                CMD.Connection = cnnPGMKAIBS

                CMD.CommandText = "SELECT * FROM KASTEX WHERE FIRMA = ? AND NUMMER = ?"

                CMD.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                CMD.Parameters.Add("NUMMER", OdbcType.Char).Value = VerbindungsOffizier

                CMD.CommandType = CommandType.Text

                daKASTEX.SelectCommand = CMD

                dtKASTEX = New DataTable
                daKASTEX.Fill(dtKASTEX)

                If dtKASTEX.Rows.Count = 0 Then

                    Exit Sub

                End If

            Catch ex As Exception

                Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
                Exit Sub

            Finally

                If Not CMD Is Nothing Then CMD.Dispose() : CMD = Nothing

            End Try

            H_ESTICH.Text = iBSStr(dtKASTEX.Rows(0).Item("STICH")).Trim()

            H_ETXNR.Value = iBSStr(dtKASTEX.Rows(0).Item("NUMMER")).Trim()

        End If

        VerbindungsOffizier = ""

    End Sub

    Private Sub H_ESTICH_Enter(sender As Object, e As EventArgs) Handles H_ESTICH.Enter

        L_SCHALTEN()

        H_ESTICH.ForeColor = FARBE_AKT_V
        H_ESTICH.BackColor = FARBE_AKT_H

        iBS_SetStatusText("Schlußtexte der Ausschreibung.")
        Refresh()

    End Sub

    Private Sub H_ESTICH_Leave(sender As Object, e As EventArgs) Handles H_ESTICH.Leave

        H_ESTICH.ForeColor = FARBE_ANZ_V
        H_ESTICH.BackColor = FARBE_ANZ_H

        iBS_SetStatusText("")
        Refresh()

    End Sub

#Region "Checkboxen für die Documentausgabe"
    ''' <summary>
    ''' The checkbox handlers do not call L_SCHALTEN and set only the background. On Leave they
    ''' reset it to the fixed opaque grey ARGB(255,240,240,240) rather than FARBE_ANZ_H.
    ''' </summary>
    Private Sub CB_PDF_Enter(sender As Object, e As EventArgs) Handles CB_PDF.Enter

        iBS_SetStatusText("Aktiviert: Es wird eine PDF Datei erzeugt.")
        CB_PDF.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' The checkbox focus chain runs CB_PDF, CB_DRD, CB_VOR, CB_BA and then F8, with Up moving one
    ''' step back. CB_PDF itself goes up to H_ART.
    ''' </summary>
    Private Sub CB_PDF_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                H_ART.Focus()
                Exit Sub

            Case Keys.Down

                CB_DRD.Focus()
                Exit Sub

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter

                CB_DRD.Focus()
                Exit Sub

            Case Keys.F16

        End Select

    End Sub

    Private Sub CB_PDF_Leave(sender As Object, e As EventArgs) Handles CB_PDF.Leave

        iBS_SetStatusText("")
        CB_PDF.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_PDF_1_Enter(sender As Object, e As EventArgs) Handles CB_PDF_1.Enter

        iBS_SetStatusText("Aktiviert: Bei der Ausgabe mehrerer Gewerke wird jedes Gewerk in einer eigenen PDF Datei gespeichert!")
        CB_PDF_1.BackColor = FARBE_AKT_H

    End Sub

    ''' <summary>
    ''' No key handler in this file moves focus onto CB_PDF_1 or CB_DRW. From these two boxes, the
    ''' arrows lead back into the main chain.
    ''' </summary>
    Private Sub CB_PDF_1_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_PDF_1.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                CB_PDF.Focus()
                Exit Sub

            Case Keys.Down

                CB_DRD.Focus()
                Exit Sub

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter

                CB_DRD.Focus()
                Exit Sub

            Case Keys.F16

        End Select

    End Sub

    Private Sub CB_PDF_1_Leave(sender As Object, e As EventArgs) Handles CB_PDF_1.Leave

        iBS_SetStatusText("")
        CB_PDF_1.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_DRD_Enter(sender As Object, e As EventArgs) Handles CB_DRD.Enter

        iBS_SetStatusText("Aktiviert: Der Druck wird sofort auf dem Drucker ausgegeben.")
        CB_DRD.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_DRD_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRD.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                CB_PDF.Focus()
                Exit Sub

            Case Keys.Down

                CB_VOR.Focus()
                Exit Sub

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter

                CB_VOR.Focus()
                Exit Sub

            Case Keys.F16

        End Select

    End Sub

    Private Sub CB_DRD_Leave(sender As Object, e As EventArgs) Handles CB_DRD.Leave

        iBS_SetStatusText("")
        CB_DRD.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_DRW_Enter(sender As Object, e As EventArgs) Handles CB_DRW.Enter

        iBS_SetStatusText("Aktiviert: Der Druck wird  auf einen noch zu wählenden Drucker ausgegeben.")
        CB_DRW.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_DRW_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_DRW.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                CB_DRD.Focus()
                Exit Sub

            Case Keys.Down

                CB_VOR.Focus()
                Exit Sub

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter

                CB_VOR.Focus()
                Exit Sub

            Case Keys.F16

        End Select

    End Sub

    Private Sub CB_DRW_Leave(sender As Object, e As EventArgs) Handles CB_DRW.Leave

        iBS_SetStatusText("")
        CB_DRW.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_VOR_Enter(sender As Object, e As EventArgs) Handles CB_VOR.Enter

        iBS_SetStatusText("Aktiviert: Der Druck wird mit der Standardvorschau ausgegeben.")
        CB_VOR.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_VOR_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_VOR.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                CB_DRD.Focus()
                Exit Sub

            Case Keys.Down

                CB_BA.Focus()
                Exit Sub

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter

                CB_BA.Focus()
                Exit Sub

            Case Keys.F16

        End Select

    End Sub

    Private Sub CB_VOR_Leave(sender As Object, e As EventArgs) Handles CB_VOR.Leave

        iBS_SetStatusText("")
        CB_VOR.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub

    Private Sub CB_BA_Enter(sender As Object, e As EventArgs) Handles CB_BA.Enter

        ' The hint embeds BAUAKTE as it stands at the moment the box gains focus.
        iBS_SetStatusText("Aktiviert: Die PDF Datei wird in der Bauakte: " & BAUAKTE & " gespeichert.")
        CB_BA.BackColor = FARBE_AKT_H

    End Sub

    Private Sub CB_BA_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_BA.KeyDown

        Select Case e.KeyValue

            Case Keys.Up

                CB_VOR.Focus()
                Exit Sub

            Case Keys.Down

                F8.Focus()
                Exit Sub

            Case Keys.Right
            Case Keys.Left
            Case Keys.PageDown
            Case Keys.Home
            Case Keys.End

            Case Keys.Enter

                F8.Focus()
                Exit Sub

            Case Keys.F16

        End Select

    End Sub

    Private Sub CB_BA_Leave(sender As Object, e As EventArgs) Handles CB_BA.Leave

        iBS_SetStatusText("")
        CB_BA.BackColor = Color.FromArgb(255, 240, 240, 240)

    End Sub
#End Region

    ''' <summary>
    ''' Delegates entirely to KAS111.KAS111_FASTVIEWER_CLIENT.
    ''' </summary>
    Private Sub tsm_FAVI_Click(sender As Object, e As EventArgs) Handles tsm_FAVI.Click

        KAS111.KAS111_FASTVIEWER_CLIENT()

    End Sub

    ''' <summary>
    ''' Reads the global settings row from KAVOR (PROGRAMM "GLOBAL", BENUTZER "ALLE") and takes the
    ''' INFO item from its DRVOR field. That value is joined with the form caption's text before the
    ''' first "[". For example, caption "KAL280 [Test]" with INFO "X:\Info" gives PROGRAMM_INFO
    ''' "X:\Info\KAL280".
    ''' </summary>
    Private Sub tsm_INFO_Click(sender As Object, e As EventArgs) Handles tsm_INFO.Click

        Dim CMD As New OdbcCommand

        CMD.Parameters.Clear()

        Try

            CMD.Connection = cnnPGMKAIBS

            CMD.CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"

            CMD.Parameters.Add("PROGRAMM", OdbcType.Char).Value = "GLOBAL"
            CMD.Parameters.Add("BENUTZER", OdbcType.Char).Value = "ALLE"

            CMD.CommandType = CommandType.Text

            daKAVOR.SelectCommand = CMD

            ' Unlike the text lookups, this reuses the form-level dtKAVOR and only empties its
            ' rows before filling.
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim DRVOR As String = ""

            ' Without a settings row, the user gets a warning and no info window opens.
            If dtKAVOR.Rows.Count = 0 Then

                ASKText = ""

                PutItemID(ASKText, "T0", "In den Globalen Einstellungen fehlt das Verzeichnis der INFO Dateien!")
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

            DRVOR = dtKAVOR.Rows(0).Item("DRVOR")

            Dim PGM() As String

            ' If the caption has no "[", Split returns the whole caption as PGM(0).
            PGM = Me.Text.Split(CType("[", Char))

            PROGRAMM_INFO = iBSStr(GetItemID(DRVOR, "INFO")).Trim() & "\" & iBSStr(PGM(0)).Trim()

        Catch ex As Exception

            Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub

        Finally

            If Not CMD Is Nothing Then CMD.Dispose() : CMD = Nothing

        End Try


        ' PROGRAMM_INFO is set before the info window is created. ANZINFO opens modeless, with its
        ' own taskbar entry and the same caption, and is registered as owned by this form.
        Dim Info As New ANZINFO

        AddOwnedForm(Info)
        Info.ShowInTaskbar = True
        Info.Text = Me.Text

        Try

            Info.Show()
            Info.Activate()

        Catch ex As Exception

            Dim FM As New Fehlermeldung(New StackTrace(), ex, False, "")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Click fires after the box has toggled, so Checked already holds the new state. Checking
    ''' CB_EM forces CB_PDF on, while unchecking it leaves CB_PDF as it is.
    ''' </summary>
    Private Sub CB_EM_Click(sender As Object, e As EventArgs) Handles CB_EM.Click

        If CB_EM.Checked = True Then

            CB_PDF.Checked = True

        End If

    End Sub

    ''' <summary>
    ''' The toolbar button runs whatever tsm_QUICKY's Click handler does, so both stay in step.
    ''' </summary>
    Private Sub tsb_QUICKY_Click(sender As Object, e As EventArgs) Handles tsb_QUICKY.Click

        Me.tsm_QUICKY.PerformClick()

    End Sub

End Class
