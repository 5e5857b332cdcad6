' Maintains the rich-text templates stored in table GLRTFTEXT for the program named in
' EinProgramm, with a grid of template names beside an rich-text editor. On load the connection is
' opened, InitPGM fills the table, builds the adapter's write commands and registers sample
' fields, and Lade_ugTexte binds the list to the grid. Activating a grid row runs LeseGLRTFTEXT,
' which swaps dtGLRTFTEXT for a one-record table and puts its text in the editor. Saving and
' deleting then work on that single record and reload the list. KeineEvents stays True until
' loading ends and stops FormClosing's end callback during start-up.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Imports telleRioWindowsControls2
Imports combit.Reporting


Partial Public Class GLDOKUMENTVORLAGE

#Region "Declarations"

    ''' <summary>
    ''' Program key: every query filters GLRTFTEXT by PROGRAMM = EinProgramm, and InitPGM chooses
    ''' its extra editor fields by it, so it must be set before the form loads.
    ''' </summary>
    Public EinProgramm As String = "" 'Programmname

    'all'connection DB
    Dim cnnPGMDBIBS As New OdbcConnection

    'vordefinierungen Auswahlfenster
    Dim dtAuswahl As New DataTable
    ''' <summary>
    ''' DataView is declared but never assigned in the code shown here.
    ''' </summary>
    Dim dvAuswahl As DataView


    '=> Spezial Variablen RTFTEXT
    Dim dtGLRTFTEXT As New DataTable
    ''' <summary>
    ''' Holds the insert, update and delete commands built once in InitPGM, so LeseGLRTFTEXT can
    ''' change its SelectCommand and btnTextSpeichern and tsbLoeschen still use the same write
    ''' commands.
    ''' </summary>
    Dim daGLRTFTEXT As New OdbcDataAdapter

    ''' <summary>
    ''' True from construction until the Finally block of Load, so a close during start-up skips the
    ''' end callback and connection close in FormClosing.
    ''' </summary>
    Dim KeineEvents As Boolean = True

#End Region

#Region "Alle Buttons und Menüpunkte für die Tastatur"

    ''' <summary>
    ''' Maps function keys to actions. F2 clicks the first context-menu item of the focused control
    ''' whose upper-cased name starts with TSMIAUSWAHL (the first 11 characters). F1 opens help for
    ''' this form's name. F7 and Escape run the same path as the end button. Handled keys return
    ''' True so the base class does not process them again.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        'Stellt sich durch F2 auf die Auswahl für das Kriterium um
        If keyData = Keys.F2 Then
            ' No context menu means F2 falls through to the base handling.
            If Me.ActiveControl.ContextMenuStrip IsNot Nothing Then
                For i As Integer = 0 To Me.ActiveControl.ContextMenuStrip.Items.Count - 1
                    If Mid(Me.ActiveControl.ContextMenuStrip.Items(i).Name.ToUpper, 1, 11) = "TSMIAUSWAHL" Then
                        Me.ActiveControl.ContextMenuStrip.Items(i).PerformClick()
                        Return True 'ActiveControlDoppeldruck verhindern
                    End If
                Next
            End If
        End If


        'Ruft die Hilfe auf
        If keyData = Keys.F1 Then
            ' Help is looked up by the procedure home from the global settings together with
            ' Me.Name.
            Dim VHB As New telleRioGlobal
            VHB.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        End If

        ' Escape is routed through btnEnde, so it cancels a pending edit first (button text
        ' "Abbruch") instead of closing the form straight away.
        If keyData = Keys.F7 Or keyData = Keys.Escape Then
            btnEnde.PerformClick()
            Return True
        End If


        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.Enter Then
            ' Only an Enter message whose LParam equals this value is turned into a TAB and
            ' consumed. Every other Enter goes to the base class.
            If CInt(msg.LParam) = 18612225 Then
                'Enter verhindert den Doppeldruck, kann aber einen setzen, falls es nicht augeschaltet ist
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Form Load"

    ''' <summary>
    ''' Fills dtGLRTFTEXT with all templates of EinProgramm, derives the write commands from that
    ''' select, enables the new and delete controls and registers program-specific editor fields.
    ''' Returns False after reporting any exception, and the Load handler then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmmPGMDBIBS As OdbcCommand = Nothing

        Try
            cmmPGMDBIBS = New OdbcCommand

            '==========================================================================================
            'Spezial Tabelle GLRTFTEXT füllen
            cmmPGMDBIBS.Connection = cnnPGMDBIBS
            cmmPGMDBIBS.Parameters.Clear()
            cmmPGMDBIBS.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ?"
            cmmPGMDBIBS.CommandType = CommandType.Text
            cmmPGMDBIBS.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = EinProgramm
            daGLRTFTEXT.SelectCommand = cmmPGMDBIBS
            daGLRTFTEXT.Fill(dtGLRTFTEXT)
            ' The command builder reads the current SelectCommand, so the commands must be
            ' generated here while it still selects the whole GLRTFTEXT row set. True makes the
            ' parameters named after the columns.
            Dim dbcmdoGLRTFTEXT As New OdbcCommandBuilder(daGLRTFTEXT)
            daGLRTFTEXT.InsertCommand = dbcmdoGLRTFTEXT.GetInsertCommand(True)
            daGLRTFTEXT.UpdateCommand = dbcmdoGLRTFTEXT.GetUpdateCommand(True)
            daGLRTFTEXT.DeleteCommand = dbcmdoGLRTFTEXT.GetDeleteCommand(True)
            'Menüzeile
            tsmiMaskeNeuerSatz.Enabled = True
            tsbNeu.Enabled = True
            btnNeu.Enabled = True
            tsmiMaskeLoeschen.Enabled = True
            tsbLoeschen.Enabled = True

            ' Only FISEPA gets extra fields. Every other program gets none.
            Select Case EinProgramm
                Case "FISEPA"
                    'Zahlungseingänge
                    LL_RtfTexte.Fields.Add("Absender_Bezeichnung1", "Absender-Bez1")
                    LL_RtfTexte.Fields.Add("Absender_Bezeichnung2", "Absender-Bez2")
                    LL_RtfTexte.Fields.Add("Absender_Kürzel", "AbsKürzel")
                    LL_RtfTexte.Fields.Add("Absender_Strasse", "Absender-Str. 1")
                    LL_RtfTexte.Fields.Add("Absender_Länderkennzeichen", "A")
                    LL_RtfTexte.Fields.Add("Absender_Postleitzahl", "99999")
                    LL_RtfTexte.Fields.Add("Absender_Ort", "Absender")
                    LL_RtfTexte.Fields.Add("Absender_Gläubiger-ID", "DE98ZZZ09999999999")
                    LL_RtfTexte.Fields.Add("Erstellungsdatum", "01.01.2014")
                    LL_RtfTexte.Fields.Add("Umstellungsdatum", "01.02.2014")
                    LL_RtfTexte.Fields.Add("Kontenart", "D")
                    LL_RtfTexte.Fields.Add("Kontonummer", "1")
                    LL_RtfTexte.Fields.Add("Anrede", "Herr")
                    LL_RtfTexte.Fields.Add("Briefanrede", "Sehr geehrter Herr")
                    LL_RtfTexte.Fields.Add("Name1", "Mustermann")
                    LL_RtfTexte.Fields.Add("Name2", "")
                    LL_RtfTexte.Fields.Add("Strasse", "Musterstr. 1")
                    LL_RtfTexte.Fields.Add("Länderkennzeichen", "D")
                    LL_RtfTexte.Fields.Add("Postleitzahl", "10000")
                    LL_RtfTexte.Fields.Add("Ort", "Berlin")
                    LL_RtfTexte.Fields.Add("Postfach", "12 34")
                    LL_RtfTexte.Fields.Add("Postfach_Postleitzahl", "12340")
                    LL_RtfTexte.Fields.Add("BIC", "BIC")
                    LL_RtfTexte.Fields.Add("IBAN", "IBAN")
                    LL_RtfTexte.Fields.Add("Bankname", "Bankname")
                    LL_RtfTexte.Fields.Add("Mandatsreferenz", "Mandatsreferenz")

                Case Else

            End Select

            Return True
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Startup order: position the window, open the connection, run InitPGM, then load the grid.
    ''' Every step depends on the open connection, so InitPGM cannot run before Open.
    ''' </summary>
    Private Sub GLDOKUMENTVORLAGE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Abbruch As Boolean
        Try
            ' B E N U T Z E R P R O G R A M M
            '--------------------------------
            If Me.Modal Then
                ' Dialog
            Else

                ' A non-modal form started from the menu program is placed at StartPosX/StartPosY.
                ' Otherwise Windows picks the position.
                If iBSVariable.GLDLLVar.MitMenueProgramm Then
                    Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
                Else
                    ' Position wählt  das Betriebssystem
                End If
            End If

            'Tooltips bestimmen
            tipFTaste.SetToolTip(btnEnde, "F7")
            tipFTaste.SetToolTip(btnTextSpeichern, "F8")


            'alle 'connection öffnen
            cnnPGMDBIBS.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
            ' The connection stays open for the form's lifetime and is closed in FormClosing or on
            ' the abort path below.
            cnnPGMDBIBS.Open()
            '...........................................................................

            ' Initialisierungen des aktuellen Programms 
            Abbruch = Not InitPGM()
            ' Closing here runs FormClosing while KeineEvents is still True, so the end callback
            ' and the connection close there are skipped; the connection is closed here instead.
            ' Finally then still sets KeineEvents to False.
            If Abbruch Then
                cnnPGMDBIBS.Close()
                Me.Close() : Me.Dispose()
                Return
            End If


            ' Zuweisen der Datenquellen
            Lade_ugTexte(0)

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  
        Finally
            ' Runs on success, abort and exception alike, so later closes always run the end
            ' callback in FormClosing.
            KeineEvents = False

            Me.Cursor = Cursors.Default
        End Try
    End Sub

    'Ende
    Private Sub GLDOKUMENTVORLAGE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            LLRTFCTexte.Dispose()
            LL_RtfTexte.Dispose()

            'Wird beim Initialisieren aufgerufen, wenn Daten fehlen,
            'und deshalb KeineEvents auf True steht
            If KeineEvents Then Exit Sub

            If Me.Modal Then
                ' Dialog
            Else
                ' myPGMEnde is checked for Nothing first, because it receives the form name only
                ' if a handler was assigned.
                If myPGMEnde IsNot Nothing Then myPGMEnde.Invoke(Me.Name)
            End If

            cnnPGMDBIBS.Close()

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  
        End Try
    End Sub

#End Region

#Region "Verschiedenes"

    Private Sub GLDOKUMENTVORLAGE_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            ' Minimizing hides the form entirely instead of leaving it on the taskbar.
            If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                Me.Hide()

                Exit Sub
            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  

        End Try
    End Sub

    ''' <summary>
    ''' Has two roles, chosen by its caption. After a BEZ edit, ugTexte_CellChange sets the caption
    ''' to "Abbruch". A click then only restores "Ende" and enables the grid. A click on "Ende"
    ''' closes and disposes the form.
    ''' </summary>
    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Try
            If btnEnde.Text = "Abbruch" Then
                btnEnde.Text = "Ende"
                ugTexte.Enabled = True
            Else

                Me.Close() : Me.Dispose()
            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  

        End Try
    End Sub

    Private Sub tsmiMaskeBeenden_Click(sender As Object, e As EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiFZHilfe_Click(sender As Object, e As EventArgs) Handles tsmiFZHilfe.Click
        ' Sends F1 to the form so help runs through ProcessDialogKey.
        SendKeys.Send("{F1}")
    End Sub

#End Region

#Region "Lade_ugTexte"

    ''' <summary>
    ''' Reloads all templates of EinProgramm into dtGLRTFTEXT and binds that table to the grid. It
    ''' uses a local adapter, so daGLRTFTEXT and its write commands are not changed. A positive
    ''' LFDNR re-activates the matching row. For example, Lade_ugTexte(5) activates the row whose
    ''' LFDNR is 5, which raises AfterRowActivate and reloads that text into the editor. A value of
    ''' 0 activates nothing.
    ''' </summary>
    Private Sub Lade_ugTexte(ByVal LFDNR As Decimal)
        'Programm-Texte laden

        Dim cmmPGMDBIBS As OdbcCommand = Nothing
        Dim daPGMDBIBS As OdbcDataAdapter = Nothing

        Try
            ' Clearing first stops Fill from adding the rows to what the table already holds.
            dtGLRTFTEXT.Rows.Clear()
            cmmPGMDBIBS = New OdbcCommand
            cmmPGMDBIBS.Connection = cnnPGMDBIBS
            cmmPGMDBIBS.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ?"
            cmmPGMDBIBS.CommandType = CommandType.Text
            cmmPGMDBIBS.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = EinProgramm
            daPGMDBIBS = New OdbcDataAdapter(cmmPGMDBIBS)
            daPGMDBIBS.Fill(dtGLRTFTEXT)
            ugTexte.DataSource = dtGLRTFTEXT

            'geladenen Text finden und aktivieren

            If LFDNR > 0 Then
                For Each Zeile As UltraGridRow In ugTexte.Rows
                    ' The first match ends the loop. If no row has this number, no row is
                    ' activated.
                    If iBSDec(Zeile.Cells("LFDNR").Value) = LFDNR Then
                        Zeile.Activate()
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung 

        Finally
            If daPGMDBIBS IsNot Nothing Then daPGMDBIBS.Dispose()
            If cmmPGMDBIBS IsNot Nothing Then cmmPGMDBIBS.Dispose()
        End Try
    End Sub

#End Region

#Region "Texte schreiben"

    ''' <summary>
    ''' Saves the active grid row. BEZ must not be empty and the editor must have content. The add
    ''' row is inserted as a new record with the next LFDNR. Otherwise the single record loaded by
    ''' LeseGLRTFTEXT is updated. Afterwards the list is reloaded and the saved record is
    ''' re-activated by its number.
    ''' </summary>
    Private Sub btnTextSpeichern_Click(sender As Object, e As EventArgs) Handles btnTextSpeichern.Click
        Dim drGLRTFTEXT As DataRow
        Dim LStZeile As UltraGridRow

        Try
            ' Daten prüfen, Bezeichnung muss eingegeben sein
            '-----------------------------------------------
            If ugTexte.ActiveRow Is Nothing Then
                Exit Sub
            End If

            LStZeile = ugTexte.ActiveRow
            Dim MerkeLFDNR As Decimal = 0

            If (iBSStr(LStZeile.Cells("BEZ").Text) = "") Then
                MessageBox.Show("Bitte Bezeichnung eingeben !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Puts the cursor back into the empty name cell so the user can type straight
                ' away.
                LStZeile.Cells("BEZ").Activated = True
                ugTexte.PerformAction(UltraGridAction.EnterEditMode)
                Exit Sub
            End If

            If LLRTFCTexte.Content = "" Then
                MessageBox.Show("Bitte Text eingeben !", "Achtung !", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The add row, or a committed row without a loaded record, has no stored record yet,
            ' so a new row is created with program, number and both creation and change stamps.
            If LStZeile.IsAddRow OrElse dtGLRTFTEXT.Rows.Count = 0 Then
                drGLRTFTEXT = dtGLRTFTEXT.NewRow
                drGLRTFTEXT.Item("PROGRAMM") = EinProgramm
                ' For example, if the highest stored LFDNR for this program is 7, the new record
                ' gets 8. MerkeLFDNR keeps it so the reload can re-activate the row.
                drGLRTFTEXT.Item("LFDNR") = NextGLRTFTEXT_LFDNR()
                MerkeLFDNR = iBSInt(drGLRTFTEXT.Item("LFDNR"))
                drGLRTFTEXT.Item("BEZ") = LStZeile.Cells("BEZ").Text
                drGLRTFTEXT.Item("RTFTEXT") = LLRTFCTexte.Content
                ' Audit
                drGLRTFTEXT.Item("DAT_ANL") = ZeitMarke()
                drGLRTFTEXT.Item("USER_ANL") = iBSVariable.GLDLLVar.Benutzer
                drGLRTFTEXT.Item("DAT_AEND") = ZeitMarke()
                drGLRTFTEXT.Item("USER_AEND") = iBSVariable.GLDLLVar.Benutzer

                dtGLRTFTEXT.Rows.Add(drGLRTFTEXT)
                daGLRTFTEXT.Update(dtGLRTFTEXT)

            Else
                ' Rows(0) is the record that LeseGLRTFTEXT read for the active row, because that
                ' method replaces dtGLRTFTEXT with a table holding only that record.
                drGLRTFTEXT = dtGLRTFTEXT.Rows(0)
                MerkeLFDNR = iBSDec(LStZeile.Cells("LFDNR").Value)
                drGLRTFTEXT.Item("BEZ") = LStZeile.Cells("BEZ").Text
                drGLRTFTEXT.Item("RTFTEXT") = LLRTFCTexte.Content
                ' Audit Update
                drGLRTFTEXT.Item("DAT_AEND") = ZeitMarke()
                drGLRTFTEXT.Item("USER_AEND") = iBSVariable.GLDLLVar.Benutzer
                daGLRTFTEXT.Update(dtGLRTFTEXT)
            End If

            ' The reload rebinds the grid to the full list and re-activates the saved row, which
            ' reads its text again.
            Lade_ugTexte(MerkeLFDNR)

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung 

        End Try

    End Sub

    ''' <summary>
    ''' Returns the highest LFDNR stored for EinProgramm plus one, using a new command on the shared
    ''' connection. On an exception it reports the error and returns 1.
    ''' </summary>
    Private Function NextGLRTFTEXT_LFDNR() As Integer
        Dim cmmPGMDBIBS As OdbcCommand = Nothing

        Try
            cmmPGMDBIBS = New OdbcCommand
            cmmPGMDBIBS.Connection = cnnPGMDBIBS
            cmmPGMDBIBS.CommandText = "SELECT MAX(LFDNR) FROM GLRTFTEXT WHERE PROGRAMM = ?"
            cmmPGMDBIBS.CommandType = CommandType.Text
            cmmPGMDBIBS.Parameters.Clear()
            cmmPGMDBIBS.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = EinProgramm
            Return iBSInt(cmmPGMDBIBS.ExecuteScalar) + 1
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  
            Return 1
        Finally
            If cmmPGMDBIBS IsNot Nothing Then cmmPGMDBIBS.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads the record for the active row's LFDNR into a new dtGLRTFTEXT through daGLRTFTEXT and
    ''' shows its RTFTEXT in the editor. Returns True if the record exists. It returns False and
    ''' clears the editor if no record matches, and returns False if no row is active or an
    ''' exception occurs.
    ''' </summary>
    Private Function LeseGLRTFTEXT() As Boolean
        Dim cmmPGMDBIBS As OdbcCommand = Nothing

        Try
            If ugTexte.ActiveRow Is Nothing Then Return False
            cmmPGMDBIBS = New OdbcCommand
            cmmPGMDBIBS.Connection = cnnPGMDBIBS
            cmmPGMDBIBS.Parameters.Clear()
            cmmPGMDBIBS.CommandText = "SELECT * FROM GLRTFTEXT WHERE PROGRAMM = ?   AND LFDNR = ?"
            cmmPGMDBIBS.CommandType = CommandType.Text
            cmmPGMDBIBS.Parameters.Add("PROGRAMM", OdbcType.VarChar).Value = EinProgramm
            cmmPGMDBIBS.Parameters.Add("LFDNR", OdbcType.Int).Value = iBSInt(ugTexte.ActiveRow.Cells("LFDNR").Value)
            ' Only the SelectCommand is replaced. The insert, update and delete commands built in
            ' InitPGM stay on the adapter.
            daGLRTFTEXT.SelectCommand = cmmPGMDBIBS
            ' A new table object is assigned, so from here on dtGLRTFTEXT holds one record and is
            ' no longer the table the grid is bound to. Save and delete depend on this when they
            ' use Rows(0).
            dtGLRTFTEXT = New DataTable
            'GLRTFTEXT
            Dim SatzAnzahl As Integer
            SatzAnzahl = iBSInt(daGLRTFTEXT.Fill(dtGLRTFTEXT))

            If SatzAnzahl > 0 Then
                'Texte einlesen
                LLRTFCTexte.Content = iBSStr(dtGLRTFTEXT.Rows(0)("RTFTEXT"))
                Return True
            Else
                LLRTFCTexte.Content = ""
                Return False
            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  
            Return False
        Finally
            If cmmPGMDBIBS IsNot Nothing Then cmmPGMDBIBS.Dispose()
        End Try
    End Function

#End Region

#Region "ugTexte"

    ''' <summary>
    ''' Each row activation reads that row's text, including activations made by Lade_ugTexte and
    ''' tsbNeu. For the add row, no LFDNR matches a stored record, so the editor is cleared.
    ''' </summary>
    Private Sub ugTexte_AfterRowActivate(sender As Object, e As EventArgs) Handles ugTexte.AfterRowActivate
        Try
            LeseGLRTFTEXT()
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  
        End Try
    End Sub

    ''' <summary>
    ''' The column chooser is always cancelled, even when an error occurs. The chooser button in the
    ''' row selector header, which shows a filter image, instead passes the grid to
    ''' Loesche_alle_Filter.
    ''' </summary>
    Private Sub ugTexte_BeforeColumnChooserDisplayed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BeforeColumnChooserDisplayedEventArgs) Handles ugTexte.BeforeColumnChooserDisplayed

        Try
            Dim LoeschenDerSichtbarenFilter As New Loesche_alle_Filter([ugTexte])

            e.Cancel = True
        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' Editing the BEZ cell switches the end button to "Abbruch" and enables all three save
    ''' controls. Edits to other columns cannot happen, because InitializeLayout makes them
    ''' read-only.
    ''' </summary>
    Private Sub ugTexte_CellChange(sender As Object, e As CellEventArgs) Handles ugTexte.CellChange
        Try
            If e.Cell.Column.Key.ToUpper = "BEZ" Then
                btnEnde.Text = "Abbruch"
                tsmiMaskeSpeichern.Enabled = True
                tsbSpeichern.Enabled = True
                btnTextSpeichern.Enabled = True
            End If


        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung 

        End Try
    End Sub

    ''' <summary>
    ''' Sets up the grid so that only BEZ is visible and editable. Rows are sorted by BEZ ascending
    ''' (False means not descending). A fixed add row at the bottom is used for new templates. The
    ''' row selector header shows the chooser button handled in BeforeColumnChooserDisplayed.
    ''' </summary>
    Private Sub ugTexte_InitializeLayout(sender As Object, e As InitializeLayoutEventArgs) Handles ugTexte.InitializeLayout
        Try
            Dim VP As Integer

            Dim bandOverride As UltraGridOverride = e.Layout.Bands(0).Override

            bandOverride = Nothing

            'Sortierung
            e.Layout.Bands(0).SortedColumns.Add("BEZ", False)

            ' Spaltenüberschriften fixieren ( bei fast allen Grids gleich ! )
            For Each column As UltraGridColumn In e.Layout.Bands(0).Columns
                ' Every column starts read-only with select-on-click. The BEZ case below then
                ' turns editing back on for that column only.
                column.CellActivation = Activation.NoEdit
                column.CellClickAction = CellClickAction.CellSelect
                column.Header.FixedHeaderIndicator = FixedHeaderIndicator.None
                column.AllowRowFiltering = DefaultableBoolean.True

                Select Case column.Key.ToLower

                    Case "bez"
                        column.Header.Caption = "Bezeichnung"
                        column.Width = 130

                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                        column.Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                        column.CellActivation = Activation.AllowEdit
                        column.CellClickAction = CellClickAction.Edit
                        column.TabStop = True

                        column.Header.ToolTipText = "Bezeichnung"

                    Case Else
                        ' LFDNR, PROGRAMM, RTFTEXT and the audit columns stay in the data source
                        ' but are hidden. LFDNR is still read from hidden cells.
                        column.Hidden = True
                End Select
            Next column
#Region "KW9 DEAKTIVIEREN NICHTBEARBEITBARER CELLS"
            ' Cell edits are committed to the data row on each change or on lost focus, so the BEZ
            ' text is already in the row when the save button reads it.
            ugTexte.UpdateMode = UpdateMode.OnCellChangeOrLostFocus
#End Region
#Region "KW12 DEAKTIVIEREN ESC NACH UPDATE  > Abbruch =  Ende  und CellanfangText"
            ugTexte.RowUpdateCancelAction = RowUpdateCancelAction.RetainDataAndActivation
#End Region

#Region "kw11 Ü Text  Q-KriterienGridVariabel"
            Me.ugTexte.Text = "Vorhandene Texte"
#End Region
            'Column-Chooser um permanentes Filtern erweitern
            ugTexte.DisplayLayout.ColumnChooserEnabled = DefaultableBoolean.True

            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            e.Layout.UseFixedHeaders = True
            e.Layout.Override.FixedHeaderIndicator = FixedHeaderIndicator.Default


            e.Layout.Override.HeaderClickAction = HeaderClickAction.SortMulti
            ' The template add row at the bottom is the row that tsbNeu activates and that
            ' btnTextSpeichern detects through IsAddRow.
            e.Layout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.FixedAddRowOnBottom
            e.Layout.Override.TemplateAddRowAppearance.BackColor = Color.Gainsboro
            e.Layout.Override.RowAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.BorderColor = Color.Silver
            e.Layout.Override.CellAppearance.TextVAlign = VAlign.Middle


            e.Layout.EmptyRowSettings.ShowEmptyRows = True


            e.Layout.ScrollBounds = ScrollBounds.ScrollToLastItem

            e.Layout.Override.RowSelectors = DefaultableBoolean.True
            e.Layout.Override.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ColumnChooserButtonFixedSize
            e.Layout.Override.RowSelectorHeaderAppearance.Image = My.Resources.filter_aus_16


            VP = 0




            ' BEZ is the only visible column, so it is placed first. VP counts positions for any
            ' further visible columns.
            e.Layout.Bands(0).Columns("BEZ").Header.VisiblePosition = VP
            VP = VP + 1

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung 

        End Try

    End Sub

#End Region

#Region "Neu"

    ''' <summary>
    ''' Starts a new template by activating the grid's add row and opening its BEZ cell for typing.
    ''' The row is stored only when btnTextSpeichern is clicked.
    ''' </summary>
    Private Sub tsbNeu_Click(sender As Object, e As EventArgs) Handles tsbNeu.Click
        Try
            ugTexte.Select() 'Nötig, damit die Aktion auch ausgeführt wird

            'Anzeigen: neue Vorlage
            ugTexte.Rows.TemplateAddRow.Activated = True
            ' Activating the add row made it the ActiveRow, so its BEZ cell can be reached through
            ' ActiveRow here.
            ugTexte.ActiveRow.Cells("BEZ").Activate()
            ugTexte.PerformAction(UltraGridAction.EnterEditMode)

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  
        End Try
    End Sub

    Private Sub tsmiMaskeNeuerSatz_Click(sender As Object, e As EventArgs) Handles tsmiMaskeNeuerSatz.Click
        tsbNeu.PerformClick()
    End Sub

    Private Sub btnNeu_Click(sender As Object, e As EventArgs) Handles btnNeu.Click
        tsbNeu.PerformClick()
    End Sub

#End Region

#Region "ToobarButton"

    Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

    End Sub

#End Region

#Region "RTFTEXT änderungen melden"
    Private Sub LLRTFCTexte_TextChanged(sender As Object, e As EventArgs) Handles LLRTFCTexte.TextChanged

    End Sub

#End Region


#Region "Löschen"

    ''' <summary>
    ''' Deletes the record loaded for the active row after a Yes confirmation, then reloads the list
    ''' with the row above it re-activated. The add row is skipped because it has no stored record.
    ''' </summary>
    Private Sub tsbLoeschen_Click(sender As Object, e As EventArgs) Handles tsbLoeschen.Click
        Try
            'Ein Satz ist markiert
            If ugTexte.ActiveRow Is Nothing Then Exit Sub
            Dim ZeileGridActiveRow As UltraGridRow = ugTexte.ActiveRow
            If ZeileGridActiveRow.IsAddRow Then Exit Sub

            If MessageBox.Show("Wollen Sie den aktuellen Satz wirklich löschen ? ", " Achtung !", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Rows(0) is the single record that LeseGLRTFTEXT loaded for the active row, and
                ' the adapter's delete command removes it from the database.
                dtGLRTFTEXT.Rows(0).Delete()
                daGLRTFTEXT.Update(dtGLRTFTEXT)
                Dim MerkeLFDNR As Decimal = 0
                Try
                    ' Takes the LFDNR of the row above the deleted one. For the first row, index 0
                    ' gives Rows(-1), which throws. The empty Catch keeps MerkeLFDNR at 0, so the
                    ' reload activates no row.
                    MerkeLFDNR = iBSDec(ugTexte.Rows(ZeileGridActiveRow.Index - 1).Cells("LFDNR").Value)
                Catch
                End Try
                Lade_ugTexte(MerkeLFDNR)
            End If

        Catch ex As Exception
            Dim neuError As New Fehlermeldung(New StackTrace, ex, False, "")  'Kapseln in Funktion : als Fehlermeldung  

        End Try
    End Sub


    Private Sub tsmiMaskeLoeschen_Click(sender As Object, e As EventArgs) Handles tsmiMaskeLoeschen.Click
        tsbLoeschen.PerformClick()
    End Sub

#End Region


End Class
