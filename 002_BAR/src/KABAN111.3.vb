' Produces the printed PDF and the Word copy of the form's rich-text document, and can file a
' dated copy into a Bauakte folder. Both paths load the stored RTF into RichTextBox and refuse
' empty text. They then call L_Konvertieren and let L_Erzeuge_Pfad write the file, whose path it
' leaves in the shared Pfadname. Printing then gives a two-table DataSet to the combit reporting
' engine to render a PDF at Pfadname, or opens the report designer instead when F11 was
' right-clicked. L_PdfErzeugt carries the PDF outcome from L_Erzeuge_PDF back to L_DRUCKEN.
Imports GL
Imports GL.iBSVariable

Partial Friend Class KABAN111
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Set only by L_Erzeuge_PDF: False at its start, after a designer run and after a failed
    ''' render, and True once Starten succeeds; L_DRUCKEN shows the PDF only when it is True.
    ''' </summary>
    Private L_PdfErzeugt As Boolean

    ''' <summary>
    ''' Writes the RichTextBox content to TMPDIR\AN111_&lt;user&gt;&lt;_art&gt; and, when the
    ''' Bauakte option is on, copies it into the BA_ANZ folder. _art is the extension including its
    ''' dot, e.g. ".PDF". Pfadname ends as the copy's path on success and stays the temp path
    ''' otherwise.
    ''' </summary>
    Private Sub L_Erzeuge_Pfad(_art As String)
        Dim g_alt As String
        Dim monat, tag, stunde, minute, sekunde, g_append As String
        Dim lauf1 As Integer

        ' Pfadname is set before any early exit, so callers still get the temp path even when the
        ' delete below fails.
        Pfadname = BAR_Global.TMPDIR + "\AN111_" + AppVar.BENUTZER + _art
        ' An old temp file is removed first; if that fails, the error is reported and nothing is
        ' written or copied.
        If System.IO.File.Exists(Pfadname) = True Then
            Try
                System.IO.File.Delete(Pfadname)
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
        End If
        ' SaveFile with only a path writes RTF, and this file is the source of the copy below
        ' whatever _art says.
        RichTextBox.SaveFile(Pfadname)
        ' Archiving is skipped when BA_ANZ is empty or CB_BA is unchecked, leaving Pfadname at the
        ' temp file.
        If BA_ANZ.Value = "" Or CB_BA.Checked = False Then : Exit Sub : End If
        g_alt = ""
        lauf1 = 0
        ' Each part is left-padded to two digits only when it has one digit, so month 3 becomes
        ' "03" while month 11 stays "11".
        monat = CStr(Date.Now.Month)
        lauf1 = monat.Length
        If lauf1 = 1 Then : monat = CStr(0) + monat : End If
        tag = CStr(Date.Now.Day)
        lauf1 = tag.Length
        If lauf1 = 1 Then : tag = CStr(0) + tag : End If
        stunde = CStr(Date.Now.Hour)
        lauf1 = stunde.Length
        If lauf1 = 1 Then : stunde = CStr(0) + stunde : End If
        minute = CStr(Date.Now.Minute)
        lauf1 = minute.Length
        If lauf1 = 1 Then : minute = CStr(0) + minute : End If
        sekunde = CStr(Date.Now.Second)
        lauf1 = sekunde.Length
        If lauf1 = 1 Then : sekunde = CStr(0) + sekunde : End If
        ' Stamp has minute precision as year.MM.dd_HH.mm; for example, hour 9 and minute 5 end it
        ' with "_09.05".
        g_append = CStr(Date.Now.Year) + "." + monat + "." + tag + "_" + stunde + "." + minute
        ' Target name is <BA_ANZ>\<stamp>_<tstb_NUMMER>_[<user>]<_art>, so it differs by document
        ' number, user and minute.
        g_alt = BA_ANZ.Text + "\" + g_append + "_" + tstb_NUMMER.Text + "_[" + AppVar.BENUTZER + "]" + _art
        Try
            ' A failure here is reported, and the copy below is not attempted.
            If System.IO.Directory.Exists(BA_ANZ.Text) = False Then
                System.IO.Directory.CreateDirectory(BA_ANZ.Text)
            End If
        Catch ex As Exception
            ASKText = ""
            ' T0 to T5 take the text lines, B0 to B5 take "OK" and blanks, and BI a one-letter
            ' code ("I", "W" or "F" in this file); DollarStatus is reset to 0 before each ASK
            ' call.
            PutItemID(ASKText, "T0", "Fehler beim Erzeugen des Verzeichnisses der Bauakte!")
            PutItemID(ASKText, "T1", "Weitere Hinweise nach der Bestätigung mit 'Enter'")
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
            ' The exception is then passed to Fehlermeldung together with the current stack trace.
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
        ' The copy runs even after the directory step failed. File.Copy without an overwrite flag
        ' throws when the target exists, so a second run for the same number and user within one
        ' minute ends here, and Pfadname keeps the temp path.
        Try
            System.IO.File.Copy(Pfadname, g_alt)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Erzeugen des Eintrages in der Bauakte!")
            PutItemID(ASKText, "T1", "Quellpfad: " + Pfadname)
            PutItemID(ASKText, "T2", "Zielpfad: " + g_alt)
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
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        End Try
        ' Callers continue with the archived copy, so the PDF is rendered to it and Word opens it,
        ' not the temp file.
        Pfadname = g_alt
    End Sub

    ''' <summary>
    ''' Builds the print DataSet LLDRUCK and renders the AN111.LST template as a PDF at Pfadname, or
    ''' opens the designer on that template instead.
    ''' </summary>
    Private Sub L_Erzeuge_PDF()
        Dim VORLAGENAME As String
        L_PdfErzeugt = False
        Try
            ' KOPF and POSITION each get one row with Verbindung "1" and the same RTF, joined by
            ' relation V0, so the single header row has exactly one position.
            LLDRUCK = New DataSet("AN111.Druck")
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "AN111")
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")
            Dim r0 As New DataTable("KOPF")
            r0.Columns.Add("Verbindung", GetType(System.String))
            r0.Columns.Add("RTF", GetType(System.String))
            LLDRUCK.Tables.Add(r0)
            Dim r0row1 As DataRow = LLDRUCK.Tables("KOPF").NewRow
            r0row1("Verbindung") = "1"
            r0row1("RTF") = RichTextBox.Rtf
            LLDRUCK.Tables("KOPF").Rows.Add(r0row1)
            Dim r1 As New DataTable("POSITION")
            r1.Columns.Add("Verbindung", GetType(System.String))
            r1.Columns.Add("RTF", GetType(System.String))
            LLDRUCK.Tables.Add(r1)
            Dim r1row1 As DataRow = LLDRUCK.Tables("POSITION").NewRow
            r1row1("Verbindung") = "1"
            r1row1("RTF") = RichTextBox.Rtf
            LLDRUCK.Tables("POSITION").Rows.Add(r1row1)
            Dim dbr0 As DataRelation = New DataRelation("V0", r0.Columns("Verbindung"), r1.Columns("Verbindung"))
            LLDRUCK.Relations.Add(dbr0)
        Catch ex As Exception
            ' A failure while building the DataSet is reported, but the print call below still
            ' runs.
            Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try
        VORLAGENAME = BAR_Global.DRUCKVORLAGEN + "\AN111.LST"
        Cursor.Current = Cursors.WaitCursor
        iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
        Refresh()
        ' In designer mode the method returns after L_LLDESIGNER, leaving L_PdfErzeugt False, so
        ' no PDF is displayed.
        If LLDesignerAufrufen = True Then
            L_LLDESIGNER("", VORLAGENAME)
            Exit Sub
        End If
        iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
        Refresh()
        Dim druckAufruf As New LLAufruf
        ' Starten gets the same data member, project type and master mode as the extended
        ' properties above; a False result shows the warning, and only True marks the PDF as
        ' created.
        If druckAufruf.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, VORLAGENAME, LLDRUCK, "KOPF", _
                            combit.Reporting.LlProject.List, _
                            combit.Reporting.LlAutoMasterMode.AsVariables, _
                            LLAufruf.CLSAusgabeFormat.PDF, Pfadname) = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
            PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
            PutItemID(ASKText, "T2", Pfadname)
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
            L_PdfErzeugt = True
        End If
    End Sub

    ''' <summary>
    ''' Flashes the button for 200 ms and records a right press as designer mode and a left press as
    ''' print mode. It then raises the F11 Click handler. Other mouse buttons keep the previous
    ''' LLDesignerAufrufen value.
    ''' </summary>
    Private Sub F11_MouseDown(sender As Object,
                            e As System.Windows.Forms.MouseEventArgs) Handles F11.MouseDown
        F11.BackColor = F8Farbe
        Refresh()
        System.Threading.Thread.Sleep(200)
        F11.BackColor = F8_FARBE_H
        Refresh()
        Select Case e.Button
            Case MouseButtons.Right
                LLDesignerAufrufen = True
            Case MouseButtons.Left
                LLDesignerAufrufen = False
        End Select
        F11.PerformClick()
    End Sub

    Private Sub tsb_DRUCKEN_Click(sender As System.Object,
                                e As System.EventArgs) Handles tsb_DRUCKEN.Click
        ' The toolbar route does not touch LLDesignerAufrufen, so it follows the mouse button last
        ' used on F11.
        F11.PerformClick()
    End Sub

    Private Sub F11_Click(sender As System.Object,
            e As System.EventArgs) Handles F11.Click
        L_DRUCKEN()
    End Sub

    ''' <summary>
    ''' Order matters: L_Erzeuge_Pfad must set Pfadname before L_Erzeuge_PDF renders to it, and the
    ''' PDF is shown only if L_PdfErzeugt came back True.
    ''' </summary>
    Private Sub L_DRUCKEN()
        RichTextBox.Rtf = RTF_TEXT.Content
        ' Emptiness is judged on the plain text with whitespace trimmed, so RTF that holds only
        ' formatting counts as empty.
        If iBSStr(RichTextBox.Text).Trim = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Dokument ist leer!")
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
        Else
            L_Konvertieren()
            L_Erzeuge_Pfad(".PDF")
            L_Erzeuge_PDF()
            If L_PdfErzeugt Then PDF_Anzeige("A", Pfadname)
        End If
    End Sub

    Private Sub F10_Click(sender As System.Object,
            e As System.EventArgs) Handles F10.Click
        L_WORD()
    End Sub

    ''' <summary>
    ''' Same preparation as L_DRUCKEN, but the file is saved as .RTF and handed to Word.
    ''' </summary>
    Private Sub L_WORD()
        RichTextBox.Rtf = RTF_TEXT.Content
        If iBSStr(RichTextBox.Text).Trim = "" Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Das Dokument ist leer!")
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
        Else
            L_Konvertieren()
            L_Erzeuge_Pfad(".RTF")
            ' The path is wrapped in quotes so that spaces in folder or user names stay within one
            ' argument.
            Process.Start("WINWORD", """" + Pfadname + """")
        End If
    End Sub

    ''' <summary>
    ''' Opens the combit designer on _vorlage with LLDRUCK as its data, so the template is edited
    ''' against the same KOPF and POSITION structure used for printing. The Finally disposes the
    ''' designer on every path, including the early exit after a failed creation.
    ''' </summary>
    Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)
        Dim designer As combit.Reporting.ListLabel = Nothing
        Try
            Try
                designer = New combit.Reporting.ListLabel
                designer.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim fm As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            End Try
            ' The auto settings mirror those passed to Starten, and AutoShowSelectFile = False
            ' opens _vorlage directly without a file chooser.
            designer.CompressStorage = True
            designer.DataSource = LLDRUCK
            designer.DataMember = "KOPF"
            designer.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
            designer.AutoDialogTitle = "Vorlagen-Name: AN111..."
            designer.AutoProjectType = combit.Reporting.LlProject.List
            designer.AutoProjectFile = _vorlage
            designer.AutoShowSelectFile = False
            designer.Design()
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" + ex.Message + "]")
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
            If designer IsNot Nothing Then designer.Dispose()
        End Try
    End Sub

End Class
