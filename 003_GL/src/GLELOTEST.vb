Imports System.IO
Imports System.Net
Imports System.Text

Partial Public Class GLELOTEST
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Opened in Load and closed in FormClosing.
    ''' </summary>
    Private cnnPGM As New Odbc.OdbcConnection
    ''' <summary>
    ''' This flag stays True until Load has finished InitPGM and the translation. If InitPGM fails,
    ''' it never turns False.
    ''' </summary>
    Private KeineEvents As Boolean = True

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.F1 Then
            'Der Key F1 ist dem Aufruf der Hilfe vorbehalten.
            Dim myGlobal As New telleRioGlobal
            myGlobal.HilfeAufrufen(iBSVariable.GLDLLVar.Verfahren_HOME, Me.Name)
            Return True
        ElseIf keyData = Keys.F7 OrElse keyData = Keys.Escape Then 'ENDE
            ' Focusing the button first makes the current editor lose focus before the click runs.
            btnEnde.Focus()
            btnEnde.PerformClick()
            Return True
        ElseIf keyData = Keys.F8 Then 'OK
            btnOK.Focus()
            btnOK.PerformClick()
            Return True
        Else
            ' Keys other than F1, F7, Escape and F8 keep their normal dialog handling.
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, _
    ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Try
            ' Hat Enter das Formular verlassen (Focus Objekt ausserhalb des Formulars) ?
            If keyData = Keys.Enter AndAlso CInt(msg.LParam) = 18612225 Then
                SendKeys.Send("{TAB}")
                ' Returning True swallows the Enter after the Tab has been queued.
                ProcessCmdKey = True
            Else
                ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)
            End If

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Function
    ''' <summary>
    ''' Any exception is reported and turned into False, and Load then closes the form.
    ''' </summary>
    Private Function InitPGM() As Boolean

        Try

            utcPGM.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
            utcPGM.ClientAreaAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent

            lblFunktionsParameter.Text = ""
            ' in der GLModule Settings kann man festlegen ob TORTATIX oder ein anderer Kunde Standart ist
            If iBSVariable.GLDLLVar.KundenKuerzel = "TORTATIX" Then
                utcPGM.Tabs("TORTATIX").Visible = True
            Else
                utcPGM.Tabs("TORTATIX").Visible = True
            End If

            'Verbindungsdaten lesen und eintragen
            uteHTTP_HTTPrequest.Text = iBSVariable.GLDLLVar.ELO_HTTPrequest
            uteHTTP_Benutzer.Text = iBSVariable.GLDLLVar.ELO_Benutzer
            uteHTTP_Passwort.Text = iBSVariable.GLDLLVar.ELO_Passwort

            'Combobox initialisieren
            Dim DT As New DataTable
            'Spalten einfügen
            DT.Columns.Add("FunktionsName", GetType(String))
            ' These column names are also used in ValueChanged and InitializeLayout. A rename must
            ' change all three places.
            DT.Columns.Add("FunktionsParameter", GetType(String))
            ' Zeilen einfügen
            DT.Rows.Add("RF_PrivitoTortatixSetzeRoutingStatus", "ObjektId¶MaskId¶,RoutingStatus¶NurAendernWennRoutingStatus")
            DT.Rows.Add("RF_PrivitoTortatixSucheRoutingStatus", "MaskId¶SuchWert")
            ' anzuzeigende Spalte festlegen
            ucboFunctionName.DataSource = DT
            ucboFunctionName.DisplayMember = "FunktionsName"
            ' Value is the function name itself, not a row index.
            ucboFunctionName.ValueMember = "FunktionsName"

            Return True
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
            Return False
        End Try

    End Function
    Private Sub GLELOTEST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is only moved to the stored start position when it runs inside the menu
        ' program.
        If iBSVariable.GLDLLVar.MitMenueProgramm Then
            Me.SetDesktopLocation(Me.StartPosX, Me.StartPosY)
        End If

        ' The company number is padded to three digits. For example, 7 gives "Firma 007 : ELO -
        ' Testmaske".
        Me.Text = "Firma " & Format(iBSVariable.GLDLLVar.Firma, "000") & " : " & Me.Text

        ' Zuweisung der Shortcuts auf Toolstrip Funktionen
        tipFTaste.SetToolTip(Me.btnEnde, "F7")
        tipFTaste.SetToolTip(Me.btnOK, "F8")

        ' Datenbankanbindung herstellen
        cnnPGM.ConnectionString = iBSVariable.GLDLLVar.cnnStrgDBIBS
        cnnPGM.Open()

        ' If InitPGM fails, the form closes without translation and the events stay blocked.
        If Not InitPGM() Then
            Me.Close()
        Else
            ' Sprache uebersetzen
            iBSTranslate.iBSTranslateControl(Me)

            KeineEvents = False
        End If
    End Sub

    Private Sub GLELOTEST_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The end callback is only called for non-modal use, and it receives the form name.
        If Not Me.Modal AndAlso myPGMEnde IsNot Nothing Then
            myPGMEnde(Me.Name)
        End If

        cnnPGM.Close()
    End Sub

    Private Sub tsmiHilfeInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiHilfeInfo.Click

    End Sub

    Private Sub tsmiMaskeSpeichern_Click(sender As Object, e As EventArgs) Handles tsmiMaskeSpeichern.Click
        btnOK.PerformClick()
    End Sub

    Private Sub tsmiDateiBeenden_Click(sender As Object, e As EventArgs) Handles tsmiMaskeBeenden.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsmiHilfeHilfe_Click(sender As Object, e As EventArgs) Handles tsmiHilfeHilfe.Click
        SendKeys.Send("{F1}")
    End Sub

    Private Sub tsbHardCopy_Click(sender As Object, e As EventArgs) Handles tsbHardCopy.Click
        HardCopy(Me)
    End Sub

    Private Sub tsbEnde_Click(sender As Object, e As EventArgs) Handles tsbEnde.Click
        btnEnde.PerformClick()
    End Sub

    Private Sub tsbEnde_MouseEnter(sender As Object, e As EventArgs) Handles tsbEnde.MouseEnter
        tsbEnde.ToolTipText = btnEnde.Text
    End Sub

    Private Sub tsbSpeichern_Click(sender As Object, e As EventArgs) Handles tsbSpeichern.Click
        btnOK.PerformClick()
    End Sub

    Private Sub tsbSpeichern_MouseEnter(sender As Object, e As EventArgs) Handles tsbSpeichern.MouseEnter
        tsbSpeichern.ToolTipText = btnOK.Text
    End Sub

    Private Sub btnEnde_Click(sender As Object, e As EventArgs) Handles btnEnde.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub


    Private Sub btnStempel_Click(sender As Object, e As EventArgs) Handles btnStempel.Click
        Try
            ' A value of 1 or less is taken as "no document selected".
            Dim lngObjectId As Integer = EloHoleObjectID()
            ' Wurde ein Dokument für das Stempeln ausgewählt ?
            If lngObjectId <= 1 Then
                MessageBox.Show("Bitte Dokument zum Stempeln auswählen.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' The designer limits both positions to 0..999.
            ErzeugeStempel(uteStempelName.Text, lngObjectId.ToString, GL.iBSInt(uneStempelXPos.Value), GL.iBSInt(uneStempelYPos.Value), Date.MinValue)
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try

    End Sub

    Private Sub btnTORTATIX_RS_ausfuehren_Click(sender As Object, e As EventArgs) Handles btnTORTATIX_RS_ausfuehren.Click
        Try
            ELOTortatix_EinRng_SetzeRoutingStatus(uteTORTATIX_RS_ObjectId.Text, uteTORTATIX_RS_RoutingStatus.Text, "")
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub btnVerschlagwortungLesen_Click(sender As Object, e As EventArgs) Handles btnVerschlagwortungLesen.Click
        Dim HttpWReq As HttpWebRequest = Nothing
        Dim HttpWResp As HttpWebResponse = Nothing
        Dim sr As StreamReader = Nothing

        ' Aufbau des Textes zum Lesen der Verschlagwortung
        ' http://"Host:Port"/rest-IBSDEV/api/files/15724/keywording
        Dim strURL As String = ""
        Try
            ' Das Ticket für die Anmeldung an Elo holen
            Dim strTicket As String = ELOAPI_LOGIN(uteHTTP_HTTPrequest.Text, uteHTTP_Benutzer.Text, uteHTTP_Passwort.Text, True)
            ' An empty or blank ticket stops here before any request is built.
            If strTicket.Trim = "" Then
                MessageBox.Show("Kann kein Ticket ermitteln.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The base address is used as typed, so it must not end with a slash. For example,
            ' ".../rest-IBSDEV" with id 15724 gives ".../rest-IBSDEV/api/files/15724/keywording".
            strURL = uteHTTP_HTTPrequest.Text & "/api/files/" & uteHTTP_ObjectId.Text & "/keywording"

            HttpWReq = CType(WebRequest.Create(strURL), HttpWebRequest)
            ' The login ticket travels as a cookie header, not in the URL.
            HttpWReq.Headers.Add("Cookie", "ticket=" & strTicket)
            HttpWReq.Method = "GET"
            'keine Json Fehler ab Tomcat9 steht noch nicht in der IBSConfig und Windows API
            HttpWReq.ContentType = "application/json"
            ' A non-success HTTP status throws a WebException here. The result box then keeps its
            ' old text and the handler reports the error.
            HttpWResp = CType(HttpWReq.GetResponse(), HttpWebResponse)
            sr = New StreamReader(HttpWResp.GetResponseStream)
            uteHTTP_Ergebnis.Text = sr.ReadToEnd

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If sr IsNot Nothing Then sr.Close()
            If HttpWResp IsNot Nothing Then HttpWResp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Funktionsaufruf mit HTTP-Request
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAufrufFunction_Click(sender As Object, e As EventArgs) Handles btnAufrufFunction.Click
        Dim HttpWReq As HttpWebRequest = Nothing
        Dim HttpWResp As HttpWebResponse = Nothing
        Dim sr As StreamReader = Nothing
        ' Aufbau des Textes zum Aufruf von Funktionen in ELO
        ' http://"Host:Port"/rest-IBSDEV/api/misc/functions/RF_PrivitoTortatixSetzeRoutingStatus
        Dim strURL As String = ""
        Try
            ' Das Ticket für die Anmeldung an Elo holen
            Dim strTicket As String = ELOAPI_LOGIN(uteHTTP_HTTPrequest.Text, uteHTTP_Benutzer.Text, uteHTTP_Passwort.Text, True)
            If strTicket.Trim = "" Then
                MessageBox.Show("Kann kein Ticket ermitteln.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The combo value is the function name, so it becomes the last path segment of the
            ' URL.
            strURL = uteHTTP_HTTPrequest.Text & "/api/misc/functions/" & ucboFunctionName.Value
            HttpWReq = CType(WebRequest.Create(strURL), HttpWebRequest)
            HttpWReq.Headers.Add("Cookie", "ticket=" & strTicket)
            HttpWReq.Method = "POST"
            'keine Json Fehler ab Tomcat9 steht noch nicht in der IBSConfig und Windows API
            HttpWReq.ContentType = "application/json"

            'write Parameter
            Using sw As New StreamWriter(HttpWReq.GetRequestStream())
                ' The parameter text is written unchanged as the request body, so it must already
                ' be in the form the server function expects.
                sw.Write(uteFunctionParameter.Text)
            End Using

            'Response
            HttpWResp = CType(HttpWReq.GetResponse(), HttpWebResponse)
            sr = New StreamReader(HttpWResp.GetResponseStream)
            uteHTTP_Ergebnis.Text = sr.ReadToEnd

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If sr IsNot Nothing Then sr.Close()
            If HttpWResp IsNot Nothing Then HttpWResp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Funktionsname wurde geändert
    ''' --> Parameter anzeigen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ucboFunctionName_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ucboFunctionName.ValueChanged
        Try
            ' The label is cleared first, so it stays empty when no row is active.
            lblFunktionsParameter.Text = ""
            If ucboFunctionName.ActiveRow IsNot Nothing Then
                lblFunktionsParameter.Text = GL.iBSStr(ucboFunctionName.ActiveRow.Cells("FunktionsParameter").Value)
            End If

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub ucboFunctionName_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ucboFunctionName.InitializeLayout
        Try
            e.Layout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            ' The hint column is hidden so the dropdown lists only function names.
            e.Layout.Bands(0).Columns("FunktionsParameter").Hidden = True

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        End Try
    End Sub

    Private Sub btnDokumentAblegen_Click(sender As Object, e As EventArgs) Handles btnDokumentAblegen.Click
        Dim HttpWReq As HttpWebRequest = Nothing
        Dim HttpWResp As HttpWebResponse = Nothing
        Dim sr As StreamReader = Nothing
        ' Aufbau des Textes zum Aufruf von Funktionen in ELO
        ' http://"Host:Port"/rest-IBSDEV/api/files/3737/              Richtig
        ' http://"Host:Port"/rest-IBSDEV/api/files/3737/document ?    Fehlerhaft
        Dim strURL As String = ""
        ' This boundary is used in the Content-Type header and in every delimiter line below. All
        ' of them must use this same variable.
        Dim strBoundary As String = "-------------------------" + DateTime.Now.Ticks.ToString("x")

        Try
            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()

            ' Das Ticket für die Anmeldung an Elo holen
            Dim strTicket As String = ELOAPI_LOGIN(uteHTTP_HTTPrequest.Text, uteHTTP_Benutzer.Text, uteHTTP_Passwort.Text, True)
            If strTicket.Trim = "" Then
                MessageBox.Show("Kann kein Ticket ermitteln.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The folder id comes straight from the text box, and the trailing slash is kept.
            strURL = uteHTTP_HTTPrequest.Text & "/api/files/" & uteDokumentAblegenParentOrdnerId.Text & "/"

            ' class="instruction" Instruction: The boundary which the 'Content-Type' HTTP header must contain.
            ' Request body: A sequence of parameters, each preceded by a line '--' plus the boundary from the Content-type header, and followed by a CRLF sequence. The last parameter must be followed by a line '--' plus the boundary plus '--'.
            ' A parameter of type file must have the following headers:
            ' class="instruction"Instruction: Must be 'form-data'.
            ' class="instruction"Instruction: Name of the parameter, e.g. 'Filedata'.
            ' class="instruction"Instruction: Name of the file to upload.
            ' class="instruction"Instruction: Content type of the part, in this case 'application/pdf'.
            ' class="instruction"Instruction: File content.
            ' class="instruction"Instruction: CRLF line separator.
            ' class="instruction"Instruction: Last boundary indicating the end of the request body.

            'Request
            HttpWReq = CType(WebRequest.Create(strURL), HttpWebRequest)
            HttpWReq.Headers.Add("Cookie", "ticket=" & strTicket)
            HttpWReq.Method = "POST"
            HttpWReq.ContentType = "multipart/form-data; boundary=" & strBoundary

            'Daten Part 1: Name und MaskId (nur für das ablegen ELO-Objekt)    
            Dim strPart1 As String = ""
            strPart1 = "--" & strBoundary & vbCrLf
            strPart1 = strPart1 & "Content-Disposition: form-data; name=""name""" + vbCrLf + vbCrLf
            strPart1 = strPart1 & uteDokumentAblegenName.Text & vbCrLf
            strPart1 = strPart1 & "--" & strBoundary & vbCrLf
            strPart1 = strPart1 & "Content-Disposition: form-data; name=""maskId""" + vbCrLf + vbCrLf
            strPart1 = strPart1 & uteDokumentAblegenMaskId.Text & vbCrLf
            strPart1 = strPart1 & "--" & strBoundary & vbCrLf
            'Header und einlesen der Datei
            strPart1 = strPart1 & "Content-Disposition: form-data; name=""file""; filename=""" & Path.GetFileName(uteDokumentAblegenFile.Text) & """" + vbCrLf + vbCrLf 'wichtig name="file"
            ' Header lines and the name and maskId values are sent as UTF-8 text.
            Dim binPart1 As Byte() = Encoding.UTF8.GetBytes(strPart1)
            ' The whole file is read into memory. A missing or locked file throws here and is
            ' reported by the handler below.
            Dim binStream As Byte() = My.Computer.FileSystem.ReadAllBytes(uteDokumentAblegenFile.Text)

            'Daten Part 2: Abschluss
            Dim strPart2 As String = ""
            ' This CRLF ends the file content. The final delimiter carries a trailing "--" to mark
            ' the end of the body.
            strPart2 = strPart2 & vbCrLf
            strPart2 = strPart2 & "--" & strBoundary & "--" + vbCrLf 'abschluss des Rewuest
            Dim binPart2 As Byte() = Encoding.UTF8.GetBytes(strPart2)

            'Zusammenfügen der drei Byte Arrays
            Dim binRequestBody As Byte() = New Byte(binPart1.Length + binStream.Length + binPart2.Length - 1) {}
            ' The three arrays are laid end to end. With a 300-byte header part and a 10,000-byte
            ' file, the file starts at offset 300 and the closing part at 10,300.
            binPart1.CopyTo(binRequestBody, 0)
            binStream.CopyTo(binRequestBody, binPart1.Length)
            binPart2.CopyTo(binRequestBody, binPart1.Length + binStream.Length)

            'Byte Array in reuesdaten schreiben
            Using binRequestStream As IO.Stream = HttpWReq.GetRequestStream
                binRequestStream.Write(binRequestBody, 0, binRequestBody.Length)
                ' Closing the request stream completes the body before GetResponse sends the request.
                binRequestStream.Close()
            End Using

            HttpWResp = CType(HttpWReq.GetResponse(), HttpWebResponse) 'muss mit Close geschlossen werden
            sr = New StreamReader(HttpWResp.GetResponseStream)         'muss mit Close geschlossen werden
            uteHTTP_Ergebnis.Text = sr.ReadToEnd

        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            If sr IsNot Nothing Then sr.Close()
            If HttpWResp IsNot Nothing Then HttpWResp.Close()
        End Try


    End Sub

    ''' <summary>
    ''' Öffnen des Dialogs zur Auswahl der Datei die abgelegt wird
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uteDokumentAblegenFile_EditorButtonClick(sender As Object, e As Infragistics.Win.UltraWinEditors.EditorButtonEventArgs) Handles uteDokumentAblegenFile.EditorButtonClick
        Dim Dialog As New OpenFileDialog

        Try
            If Dialog.ShowDialog() = DialogResult.OK Then
                ' The full path is stored here. The upload later sends only its file name in the
                ' part header.
                uteDokumentAblegenFile.Text = Dialog.FileName
            End If
        Catch ex As Exception
            Dim myFehler As New Fehlermeldung(New StackTrace, ex, False, "")
        Finally
            ' The dialog is disposed even if ShowDialog throws.
            Dialog.Dispose()
        End Try
    End Sub
End Class
