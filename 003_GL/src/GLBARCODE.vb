' Builds a run of sequential barcode labels from a prefix, a zero-padded running number and a
' suffix, and hands them to combit List & Label for printing or for the designer. Each printed
' barcode is also counted in the database table GLBARCODE, per firm. btnMuster_Click works out the
' range and the number format into form fields, and CheckGLBARCODE, CheckGLBARCODELesen, Drucken
' and btnOK_MouseDown all read those fields. dtGLBARCODE is shared: InitPGM gives it its columns,
' CheckGLBARCODELesen fills it with the rows already stored for the range, and Drucken raises or
' adds counts in it and writes them back through daGLBARCODE. The connection is opened in Load and
' closed in FormClosing, so every database step runs between those two events.
Imports System.Data.Odbc
Imports combit.Reporting
Imports Infragistics.Win
Imports CYLARIA.ENTW.iBS

Partial Public Class GLBARCODE

    Inherits iBSForm

#Region "Definitionen"
    '*************************************************************************************************
    'Alle Definitionen, die für Programm aber nicht systemweit benötigt werden

    Private cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Adapter whose insert and update commands are built in InitPGM; Drucken writes dtGLBARCODE
    ''' back through it.
    ''' </summary>
    Private daGLBARCODE As New OdbcDataAdapter
    ''' <summary>
    ''' Holds the GLBARCODE rows of the current barcode range; its columns come from InitPGM, and
    ''' its rows come from CheckGLBARCODELesen.
    ''' </summary>
    Private dtGLBARCODE As New DataTable
    ''' <summary>
    ''' First and last running number of the range, both set by btnMuster_Click.
    ''' </summary>
    Private LfdNrErste As Integer
    Private LfdNrLetzte As Integer
    ''' <summary>
    ''' A string of zeros used as a custom numeric format, e.g. "0000" turns 98 into "0098"; "0"
    ''' means no padding.
    ''' </summary>
    Private LfdNrFormat As String = ""

#End Region

#Region "Standard-Funktionen"

    ''' <summary>
    ''' Maps function keys to buttons. F8 only counts as handled while btnOK is enabled; otherwise
    ''' the key goes on to base handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If keyData = Keys.F1 Then   'Hilfe
            Dim HilfeGlobal As New telleRioGlobal

            ' F1 is reported as handled, so base handling never sees it.
            Return True
        ElseIf keyData = Keys.F7 Then   'Ende
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then   'oK
            If btnOK.Enabled Then
                btnOK.PerformClick()
                Return True
            End If
        ElseIf keyData = Keys.Escape Then   'Ende
            btnEnde.PerformClick()
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If keyData = Keys.Return Then 'Enter
            ' Only an Enter whose message LParam equals this exact value is turned into a Tab; any
            ' other Enter goes to base handling.
            If CInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region

#Region "Funktionen"
    ''' <summary>
    ''' Clears dtGLBARCODE, then looks up every barcode of the range, so afterwards the table holds
    ''' only barcodes that were already printed. If there are any, the user must confirm, and No
    ''' returns False. On an exception the error is shown, and the function ends without a Return,
    ''' so it yields False.
    ''' </summary>
    Private Function CheckGLBARCODE() As Boolean
        Dim StrgBD As String = ""   'Barcode mit Präfix, Nummer und Suffix

        Try
            dtGLBARCODE.Rows.Clear()
            Dim varLfdNr As Integer
            ' One database query per number, e.g. prefix "A", first 5, last 7 and format "00"
            ' query A05, A06 and A07.
            For varLfdNr = LfdNrErste To LfdNrLetzte
                StrgBD = utePraefix.Text & varLfdNr.ToString(LfdNrFormat) & uteSuffix.Text
                CheckGLBARCODELesen(StrgBD)
            Next
            If dtGLBARCODE.Rows.Count > 0 Then
                If MessageBox.Show("Es wurden bereits " & dtGLBARCODE.Rows.Count.ToString & " Aufkleber gedruckt. Soll trotzdem gedruckt werden?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            Dim HilfeFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
    End Function

    ''' <summary>
    ''' Appends the stored rows for one barcode and the selected firm scope to dtGLBARCODE. ODBC
    ''' binds the ? placeholders by position, so FIRMA must be added before BARCODE. "FA000" stores
    ''' the barcode as firm 0, and "FAXXX" stores it under the current firm.
    ''' </summary>
    Private Sub CheckGLBARCODELesen(ByVal ue_Barcode As String)
        'holt aus der DB alle Zeilen zum übergebenen Barcode
        Dim cmdDB As OdbcCommand = Nothing
        Dim odaDB As OdbcDataAdapter = Nothing

        Try
            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS
            cmdDB.CommandText = "SELECT * FROM GLBARCODE WHERE FIRMA = ?  " & _
                                " AND BARCODE = ?"
            cmdDB.CommandType = CommandType.Text
            Select Case uosFirma.Value.ToString
                Case "FA000"
                    cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = 0
                Case "FAXXX"
                    cmdDB.Parameters.Add("FIRMA", OdbcType.Int).Value = GLDLLVar.Firma
            End Select
            cmdDB.Parameters.Add("BARCODE", OdbcType.VarChar).Value = ue_Barcode

            odaDB = New OdbcDataAdapter(cmdDB)
            ' Fill appends rows rather than replacing them, so callers clear dtGLBARCODE before
            ' the first barcode of a range.
            odaDB.Fill(dtGLBARCODE)

        Catch ex As Exception
            Dim HilfeFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            ' Only the command and adapter are disposed; the connection belongs to the form and
            ' stays open.
            If Not odaDB Is Nothing Then odaDB.Dispose()
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' An empty last-barcode field is how btnOK_Click and btnOK_MouseDown detect a range that has
    ''' not been worked out, so clearing it forces a new calculation.
    ''' </summary>
    Private Sub ClearMuster()
        uteErsterBarcode.Text = ""
        uteLetzterBarcode.Text = ""
    End Sub

    ''' <summary>
    ''' Prepares the firm selector and the table that holds the counts. Returns False on any error,
    ''' and Load then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean
        Dim cmdDB As OdbcCommand = Nothing

        Try
            utcPGM.Appearance.ThemedElementAlpha = Alpha.Transparent
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Alpha.Opaque

            Dim ValuelistItem As Infragistics.Win.ValueListItem
            For Each ValuelistItem In uosFirma.ValueList.ValueListItems
                If ValuelistItem.DataValue.ToString = "FAXXX" Then
                    ' Shows the current firm number on the firm-specific choice, e.g. firm 7 adds
                    ' " (Firma 007)".
                    ValuelistItem.DisplayText &= " (Firma " & GLDLLVar.Firma.ToString("000") & ")"
                    Exit For
                End If
            Next
            ' No choice is preselected, so the user must pick firm-specific or firm-independent
            ' before every run.
            uosFirma.Value = Nothing

            cmdDB = New OdbcCommand
            cmdDB.Connection = cnnPGMDBIBS
            ' Loads the columns of GLBARCODE into dtGLBARCODE with no firm's rows, so that Drucken
            ' can create new rows with the right schema.
            cmdDB.CommandText = "SELECT * FROM GLBARCODE WHERE FIRMA = -1"
            cmdDB.CommandType = CommandType.Text
            daGLBARCODE.SelectCommand = cmdDB
            Dim cb As New OdbcCommandBuilder(daGLBARCODE)  'cb MUSS unbedingt angelgt werden damit Update und Insert funkt.!!
            ' Passing True names the generated parameters after the columns.
            daGLBARCODE.InsertCommand = cb.GetInsertCommand(True)
            daGLBARCODE.UpdateCommand = cb.GetUpdateCommand(True)
            daGLBARCODE.Fill(dtGLBARCODE)

            Return True
        Catch ex As Exception
            Dim HilfeFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Return False
        Finally
            If cmdDB IsNot Nothing Then cmdDB.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Called with "DRUCKEN" or "DESIGNER". It builds the label data set for the range and raises
    ''' the print count of each barcode. It then prints or opens the designer. It relies on
    ''' dtGLBARCODE already holding the stored rows for the range; otherwise barcodes that exist
    ''' would be added again as new rows.
    ''' </summary>
    Public Sub Drucken(ByVal ue_ART As String)
        Dim StrgBD As String = ""   'Barcode mit Präfix, Nummer und Suffix
        Dim varAnz As Integer = 0   'Anzahl Barcodes
        Dim Listenname As String = "GLBARCODE"

        Me.Cursor = Cursors.WaitCursor

        If ue_ART = "DRUCKEN" Then
            Dim LLZugriff As New DRLLVorlage
            Dim sngLabel As String = ""
            sngLabel = "GLBARCODE"
            'Ermitteln der Auswahl-LL-Vorlage
            LLZugriff.VorlagenAuswahl(GLDLLVar.LL_LicensingInfo, GLDLLVar.PfadLLVorlagen, GLDLLVar.VERFAHREN, GLDLLVar.Firma, 0, sngLabel, LlProject.Label, DRLLVorlage.PGMAusgabeFormat.Vorschau)
            ' Cancelling the template choice leaves before any count is changed.
            If LLZugriff.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Template path and output format are kept in form fields for the print call
                ' below.
                PfadLLVorlage = LLZugriff.RueckLLPfad
                LL_LSTName = System.IO.Path.GetFileName(PfadLLVorlage)
                AusgabeFormat = LLZugriff.RueckAusgabeFormat
                LLZugriff.Dispose()
            Else
                LLZugriff.Dispose()
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        ' A fresh data set on every call, so no barcode carries over from an earlier run.
        Mache_LLdsDRUCK()

        Dim LL_PfadTemp As String = My.Computer.FileSystem.SpecialDirectories.Temp
        LLdsDRUCK.Tables("Barcode").Rows.Clear()
        Dim rowBarcode As DataRow

        Dim varLfdNr As Integer
        For varLfdNr = LfdNrErste To LfdNrLetzte
            rowBarcode = LLdsDRUCK.Tables("Barcode").NewRow
            rowBarcode("Barcode") = utePraefix.Text & varLfdNr.ToString(LfdNrFormat) & uteSuffix.Text
            LLdsDRUCK.Tables("Barcode").Rows.Add(rowBarcode)

            Dim sngFirma As Integer = 0
            ' Same firm mapping as CheckGLBARCODELesen: 0 when firm-independent, else the current
            ' firm.
            If uosFirma.Value.ToString = "FAXXX" Then sngFirma = GLDLLVar.Firma
            ' Single quotes are doubled for the filter expression, e.g. A'1 becomes 'A''1'.
            dtGLBARCODE.DefaultView.RowFilter = "FIRMA=" & sngFirma & " AND BARCODE='" & rowBarcode("Barcode").ToString.Replace("'", "''") & "'"
            ' No stored row means a new row with count 1, and exactly one row has its count raised
            ' by 1. With more than one match, nothing is changed.
            If dtGLBARCODE.DefaultView.Count = 0 Then
                Dim rowGLBARCODE As DataRow = dtGLBARCODE.NewRow
                rowGLBARCODE.Item("FIRMA") = sngFirma
                rowGLBARCODE.Item("BARCODE") = rowBarcode("Barcode").ToString
                rowGLBARCODE.Item("ANZAHL") = 1
                dtGLBARCODE.Rows.Add(rowGLBARCODE)
            ElseIf dtGLBARCODE.DefaultView.Count = 1 Then
                '1. Zeile in GLBARCODE.Anzahl + 1
                dtGLBARCODE.DefaultView(0).Item("ANZAHL") = GLModule.iBSInt(dtGLBARCODE.DefaultView(0).Item("ANZAHL")) + 1
            End If
        Next
        ' Counts are written in both modes, before the designer or the print runs.
        daGLBARCODE.Update(dtGLBARCODE)

        Try
            Select Case ue_ART
                Case "DESIGNER"
                    Dim LL_Designer As New DRLLVorlage
                    LL_Designer.DesignerAufrufen(GLDLLVar.LL_LicensingInfo, GLDLLVar.PfadLLVorlagen, GLDLLVar.VERFAHREN, GLDLLVar.Firma, 0, "GLBARCODE", LLdsDRUCK, "Barcode", LlProject.Label, combit.Reporting.LlAutoMasterMode.AsVariables)
                    LL_Designer.ShowDialog()
                    LL_Designer.Dispose()
                Case "DRUCKEN"
                    Dim LLDruck As New LLAufruf
                    Dim LLArt As LLAufruf.CLSAusgabeFormat
                    Dim strgMeldung As String = ""
                    ' Only the PDF choice maps to PDF; any other format becomes a preview.
                    If AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
                        LLArt = LLAufruf.CLSAusgabeFormat.PDF
                    Else
                        LLArt = LLAufruf.CLSAusgabeFormat.Vorschau
                    End If
                    LLDruck.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, PfadLLVorlage, LLdsDRUCK, "Barcode", LlProject.Label, combit.Reporting.LlAutoMasterMode.AsVariables, LLArt, strgMeldung)
            End Select

        Catch ex As Exception
            Dim HilfeFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' Leaving here skips the cursor reset; btnOK_Click resets the cursor in its Finally
            ' block.
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The extended properties name the template, the Label project type, the master mode and the
    ''' data member "Barcode", matching the arguments passed to the designer and print calls.
    ''' </summary>
    Private Sub Mache_LLdsDRUCK()
        LLdsDRUCK = New DataSet(Me.Name & ".Druck")
        LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLBARCODE")
        LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "Label")
        LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
        LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "Barcode")

        Dim DRTable As New DataTable("Barcode")
        DRTable.Columns.Add("Barcode", GetType(System.String))
        LLdsDRUCK.Tables.Add(DRTable)
    End Sub

#End Region

#Region "Ereignisse"

    Private KeineEvents As Boolean = True
    Private DR_LSTName As String = "BBVI0100"
    Private LL_LSTName As String = ""
    Private PfadLLVorlage As String
    ''' <summary>
    ''' Replaced by Mache_LLdsDRUCK on every Drucken call.
    ''' </summary>
    Private LLdsDRUCK As New DataSet
    ''' <summary>
    ''' Used only when printing: PDF output, or a preview for anything else.
    ''' </summary>
    Private AusgabeFormat As DRLLVorlage.PGMAusgabeFormat = DRLLVorlage.PGMAusgabeFormat.Vorschau

#End Region

#Region "Programmablauf-Ereignisse"
    '*************************************************************************************************
    'Programmablauf-Ereignisse
    '*************************************************************************************************

    Private Sub GLBARCODE_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A modal form keeps its given position; a normal window is placed at its start position
        ' only when started from the menu program.
        If Me.Modal Then    'Das Programm wurde als Dialog gestartet
        Else                'Das Formular wurde normal geöffnet -> kein Dialog
            If GLDLLVar.MitMenueProgramm Then
                Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
            End If
        End If

        Me.Text &= " [1.0]"

        tipFTaste.SetToolTip(btnEnde, "F7")
        tipFTaste.SetToolTip(btnOK, "F8")

        'DB-Verbindung öffnen
        cnnPGMDBIBS.ConnectionString = GLDLLVar.cnnStrgDBIBS
        ' Must be open before InitPGM, which loads through it; it stays open until FormClosing.
        cnnPGMDBIBS.Open()

        ' On failure the form closes, and a non-modal form is also disposed.
        If Not InitPGM() Then
            Me.Close()
            If Not Me.Modal Then Me.Dispose()
        Else
            KeineEvents = False
        End If
    End Sub

    Private Sub GLBARCODE_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'ACHTUNG!!!: Wenn dieses Progarmm als Dialog aus einem anderen heraus aufgerufen wird,
        'dann darf es weder einen utcPGM-Close geben, noch darf die myPGMEnde-Routine (mit dem
        'PGMName-Parameter aufgerufen werden!!!
        If Not (Me.Modal) Then
            If Not (myPGMEnde Is Nothing) Then
                'Hauptprogramm informieren, dass Programm beendet ist.
                myPGMEnde(Me.Name)
            End If
        End If

        ' Closes the connection opened in Load.
        cnnPGMDBIBS.Close()
    End Sub

    Private Sub GLBARCODE_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            ' Minimizing hides the form instead of leaving it in the taskbar.
            Me.Hide()
        End If
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click

    End Sub


    Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
        ' Toolbar end goes through btnEnde, so every way of ending uses the same path.
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(sender As Object, e As EventArgs) Handles tsbEnde.MouseEnter
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

#End Region

#Region "Anwender-Aktions-Ereignisse"
    '*************************************************************************************************
    'Anwender-Aktions-Ereignisse
    '*************************************************************************************************

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The digit count can only be edited when padding is checked, and btnMuster_Click reads it
    ''' only then.
    ''' </summary>
    Private Sub uchkMitVN_CheckedChanged(sender As Object, e As EventArgs) Handles uchkMitVN.CheckedChanged
        If uchkMitVN.Checked Then
            uneAnzStellen.Enabled = True
        Else
            uneAnzStellen.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Selecting all on entry lets typing replace the whole value.
    ''' </summary>
    Private Sub uneFelder_Enter(sender As Object, e As EventArgs) Handles uneErsteNr.Enter, uneAnzahl.Enter, uneAnzStellen.Enter
        Dim ugn As UltraWinEditors.UltraNumericEditor = DirectCast(sender, UltraWinEditors.UltraNumericEditor)
        ugn.SelectAll()
    End Sub

    Private Sub uteFelder_Enter(sender As Object, e As EventArgs) Handles utePraefix.Enter, uteSuffix.Enter
        Dim ueTxtEdit As UltraWinEditors.UltraTextEditor = DirectCast(sender, UltraWinEditors.UltraTextEditor)
        ueTxtEdit.SelectAll()
    End Sub


    ''' <summary>
    ''' Works out the first and last barcode from the inputs, e.g. first 98, count 3 and 4 digits
    ''' give format "0000", "A0098" and last number 100, "A0100". On any error the preview is
    ''' cleared, which stops btnOK_Click.
    ''' </summary>
    Private Sub btnMuster_Click(sender As Object, e As EventArgs) Handles btnMuster.Click
        Try
            ' If parsing fails, TryParse leaves LfdNrErste at 0.
            Integer.TryParse(uneErsteNr.Value.ToString, LfdNrErste)
            LfdNrFormat = ""
            If uchkMitVN.Checked Then
                Dim varLfdNr As Integer
                For varLfdNr = 1 To CInt(uneAnzStellen.Value)
                    LfdNrFormat &= "0"
                Next
            Else
                LfdNrFormat = "0"
            End If

            uteErsterBarcode.Text = utePraefix.Text & LfdNrErste.ToString(LfdNrFormat) & uteSuffix.Text

            ' A count of 0 makes the last number smaller than the first, so the loops over the
            ' range run zero times.
            LfdNrLetzte = LfdNrErste + CInt(uneAnzahl.Value) - 1
            uteLetzterBarcode.Text = utePraefix.Text & LfdNrLetzte.ToString(LfdNrFormat) & uteSuffix.Text
        Catch ex As Exception
            Dim HilfeFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ClearMuster()
        End Try
    End Sub

    Private Sub uteFelder_ValueChanged(sender As Object, e As EventArgs) Handles utePraefix.ValueChanged, uteSuffix.ValueChanged
        ClearMuster()
    End Sub

    ''' <summary>
    ''' Any change to the inputs clears the preview, so a stale range is never printed.
    ''' </summary>
    Private Sub uneFelder_ValueChanged(sender As Object, e As EventArgs) Handles uneAnzahl.ValueChanged, uneErsteNr.ValueChanged, uneAnzStellen.ValueChanged
        ClearMuster()

    End Sub

    ''' <summary>
    ''' Checks the firm choice, works out the range again, asks before reprinting known barcodes,
    ''' then prints.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            If uosFirma.Value Is Nothing Then
                MessageBox.Show("Bitte geben Sie an, ob die Barcodes firmenbezogen oder firmenunabhängig sind.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                uosFirma.Focus()
                Exit Sub
            End If

            ' The range is recalculated even if a preview is shown, because the inputs may have
            ' changed since.
            btnMuster.PerformClick()
            If uteLetzterBarcode.Text = "" Then Exit Sub

            Dim boolOK As Boolean = CheckGLBARCODE()

            If boolOK Then
                Drucken("DRUCKEN")
            End If
            ' Resets the firm choice after every attempt, so the next run needs a new choice.
            uosFirma.Value = Nothing
        Catch ex As Exception
            Dim HilfeFehler As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A right click opens the designer for the same range. It reloads the stored rows the same way
    ''' as CheckGLBARCODE, but without asking the user.
    ''' </summary>
    Private Sub btnOK_MouseDown(sender As Object, e As MouseEventArgs) Handles btnOK.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                If uosFirma.Value Is Nothing Then
                    MessageBox.Show("Bitte geben Sie an, ob die Barcodes firmenbezogen oder firmenunabhängig sind.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    uosFirma.Focus()
                    Exit Sub
                End If
                btnMuster.PerformClick()
                If uteLetzterBarcode.Text = "" Then Exit Sub
                ' Needed because CheckGLBARCODELesen only appends rows.
                dtGLBARCODE.Rows.Clear()
                Dim varLfdNr As Integer
                For varLfdNr = LfdNrErste To LfdNrLetzte
                    CheckGLBARCODELesen(utePraefix.Text & varLfdNr.ToString(LfdNrFormat) & uteSuffix.Text)
                Next
                Drucken("DESIGNER")
                Me.Cursor = Cursors.Default
        End Select
    End Sub

#End Region


End Class
