' Builds and outputs the KAL265 "EFB 1a" list through combit List & Label, using the data set
' LLDRUCK with its KOPF table. L_HOLE_DV fills the template dropdown DD_DV from the KAL265*.LST
' files in DRUCKVORLAGEN. L_DRUCKEN_AUS later splits the chosen dropdown entry at "-->" to find
' the template file. L_DRUCKEN_AUS picks the output format and target file, then either opens the
' designer through L_LLDESIGNER or prints and shows the result. L_DEF_KOP fills a header row with
' company, user, project and client data. All user messages go through the shared
' ASKText/ASK/DollarStatus dialog fields.
Imports combit.Reporting
Imports System.IO
Imports System.Net.Mail
Imports BauPortalBau
Imports Aloaha_ZUGFeRD
Imports Aloaha_ZUGFeRD.Taxes.TAX_Definitions
Imports System.IO.Compression
Imports GL_EURO.BerechnungsModule
Imports GL

Partial Class KAL265
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "DRUCK_AUSGABE"

    Private Sub L_DRUCKEN_AUS()
        'Drucken des reports
        Try

            ' The checkboxes are tested in a fixed priority: PDF, then CB_VOR (standard printer),
            ' then Excel, then the printer dialog. If none is checked, the output is a preview.
            Dim AusgabeFormat As GL.LLAufruf.CLSAusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.Vorschau
            If CB_PDF.Checked = True Then
                AusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.PDF
            ElseIf CB_VOR.Checked = True Then
                AusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.StandardDrucker
            ElseIf CB_EXL.Checked = True Then
                AusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.XLS
            ElseIf CB_DRW.Checked = True Then
                AusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.DruckerAuswahlDialog
            Else
                AusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.Vorschau
            End If

            ' The shared template path is set before the print call so that the List & Label
            ' wrapper finds projects in the same folder used below.
            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN

            ' Only the part before "-->" is the template key. For example, "KAL265A-->Text" gives
            ' KAL265A, so the template is DRUCKVORLAGEN\KAL265A.LST.
            Dim _dvs() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
            Dim _vorlage As String = DRUCKVORLAGEN & "\" & _dvs(0) & ".LST"

            Dim _outputdatei As String = ""

            ' Without a project folder, or with CB_BA unchecked, output goes to a fixed per-user
            ' temp file. A leftover copy from an earlier run is deleted first, so the new output
            ' is not mixed with the old file.
            If (BAUAKTE_PROJEKT = "") Or CB_BA.Checked = False Then
                _outputdatei = TMPDIR & "KAL265_" & AppVar.BENUTZER & ".PDF"
                If IO.File.Exists(_outputdatei) Then
                    Try
                        System.IO.File.Delete(_outputdatei)
                    Catch ex As Exception
                        ' The delete usually fails because a viewer still holds the file open.
                        ' Only processes with a main window are checked, and the first one whose
                        ' name matches the viewer names or PDFVIEWER/PDFVIEWER_USER triggers the
                        ' prompt.
                        For Each p As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses
                            If p.MainWindowHandle <> IntPtr.Zero Then
                                If (p.ProcessName.ToLower.IndexOf("acrord32") >= 0) Or (PDFVIEWER.ToLower.IndexOf(p.ProcessName.ToLower) >= 0) Or (PDFVIEWER_USER.ToLower.IndexOf(p.ProcessName.ToLower) >= 0) Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", "")
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "")
                                    PutItemID(ASKText, "T5", "")
                                    PutItemID(ASKText, "B0", "OK, Anzeige beenden")
                                    PutItemID(ASKText, "B1", "Abbruch")
                                    PutItemID(ASKText, "B2", "")
                                    PutItemID(ASKText, "B3", "")
                                    PutItemID(ASKText, "B4", "")
                                    PutItemID(ASKText, "B5", "")
                                    PutItemID(ASKText, "BI", "?")
                                    DollarStatus = 0
                                    ASK()
                                    ' Status 1 kills that viewer and waits 500 ms so the file lock
                                    ' can be released before the retry. Any other answer leaves
                                    ' the whole print routine.
                                    If DollarStatus = 1 Then
                                        p.Kill()
                                        System.Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                    End Try
                    ' This second delete also runs when no matching viewer was found. If the file
                    ' is still locked, printing is aborted.
                    Try
                        System.IO.File.Delete(_outputdatei)
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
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
                        Exit Sub
                    End Try
                End If
            Else
                ' A sortable timestamp is built by padding each part to two digits. For example,
                ' month 3, hour 9 and second 7 become 03, 09 and 07, so file names in the project
                ' folder sort in time order.
                Dim _zaehler = 0
                Dim _M As String = Date.Now.Month
                _zaehler = _M.Length
                If _zaehler = 1 Then _M = 0 & _M
                Dim _D As String = Date.Now.Day
                _zaehler = _D.Length
                If _zaehler = 1 Then _D = 0 & _D
                Dim _h As String = Date.Now.Hour
                _zaehler = _h.Length
                If _zaehler = 1 Then _h = 0 & _h
                Dim _min As String = Date.Now.Minute
                _zaehler = _min.Length
                If _zaehler = 1 Then _min = 0 & _min
                Dim _sek As String = Date.Now.Second
                _zaehler = _sek.Length
                If _zaehler = 1 Then _sek = 0 & _sek

                Dim _datum_zeit = Date.Now.Year & "_" & _M & "_" & _D & "__" & _h & "_" & _min & "_" & _sek

                ' The project-folder file name carries the timestamp, the list name, program
                ' number 265 and the user. Each run therefore gets its own file, and nothing has
                ' to be deleted.
                _outputdatei = BAUAKTE_PROJEKT & "\" & _datum_zeit & "_EFB 1a_[265]_[" & AppVar.BENUTZER & "]"

                If Not IO.Directory.Exists(BAUAKTE_PROJEKT) Then
                    IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If

            End If

            ' An explicit path in BA_ANZ overrides both targets chosen above. The existing file is
            ' removed first, and on a case-insensitive file system ".pdf" and ".PDF" name the same
            ' file.
            If CB_PFAD.Checked And (BA_ANZ.Value <> "") Then
                If IO.File.Exists(BA_ANZ.Value & ".pdf") Then
                    Try
                        System.IO.File.Delete(BA_ANZ.Value & ".pdf")
                    Catch ex As Exception
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Die Ausgabendatei existiert bereits und konnte nicht gelöscht werden (Anzeige aktiv?).")
                        PutItemID(ASKText, "T1", "Löschen Sie die Datei bitte manuell oder beenden Sie die Anzeige.")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "Dateiname: " & BA_ANZ.Value & ".PDF")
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
                    End Try
                End If
                _outputdatei = BA_ANZ.Value & ".PDF"
            End If

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()
            ' In designer mode nothing is printed. The template is opened for editing, and the
            ' print data set is released afterwards.
            If LLDesignerAufrufen = True Then
                L_LLDESIGNER("", _vorlage)

                LLDRUCK.Dispose()

            Else

                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Me.Refresh()
                Dim LL As New GL.LLAufruf
                ' The print is driven by LLDRUCK with KOPF as the main table, using the same list
                ' project type and master mode as the designer. A False return means no output
                ' file could be produced.
                If LL.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, _vorlage, LLDRUCK, "KOPF", LlProject.List,
                              LlAutoMasterMode.AsFields, AusgabeFormat, _outputdatei) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                    PutItemID(ASKText, "T2", _outputdatei)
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
                Else
                    ' The quoted path is handed to the display routine, so paths with spaces, such
                    ' as the "EFB 1a" project-folder names, stay one argument.
                    PDF_Anzeige("A", Chr(34) & _outputdatei & Chr(34))

                    ' Handing the file to the word processor is offered only for PDF output and
                    ' only when WORD_Aufruf allows it. Here the second button (status 2) means
                    ' yes.
                    If (CB_PDF.Checked = True And WORD_Aufruf = True) Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Soll die erzeugte PDF-Datei jetzt in 'WORD' weiter bearbeitet werden?")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "")
                        PutItemID(ASKText, "T3", "")
                        PutItemID(ASKText, "T4", "")
                        PutItemID(ASKText, "T5", "")
                        PutItemID(ASKText, "B0", "Nein")
                        PutItemID(ASKText, "B1", "Ja")
                        PutItemID(ASKText, "B2", "")
                        PutItemID(ASKText, "B3", "")
                        PutItemID(ASKText, "B4", "")
                        PutItemID(ASKText, "B5", "")
                        PutItemID(ASKText, "BI", "?")
                        DollarStatus = 0
                        ASK()
                        If DollarStatus = 2 Then
                            Try
                                ' Project-folder names carry no extension. In that case ".pdf" is
                                ' appended before the file is passed on.
                                If _outputdatei.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & _outputdatei & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & _outputdatei & ".pdf" & Chr(34))
                                End If
                            Catch ex As Exception
                                ' Failing to start the word processor is only reported. The print
                                ' itself has already succeeded.
                                Dim FF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

                            End Try
                        End If
                    End If

                End If

            End If

            Exit Sub


        Catch ex As Exception

            ' Any unexpected error is reported through GL.Fehlermeldung and not rethrown, so the
            ' form stays usable.
            Dim FF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")

        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Fills one header row for the report with company, user, program and project data. It needs
    ''' at least one row in dtKABPRO, because row 0 is read directly.
    ''' </summary>
    Private Sub L_DEF_KOP(drKOPF As DataRow)

        drKOPF("Verbindung") = Verbindung
        drKOPF("Bezeichnung") = "Kommentar"
        drKOPF("Datumzeit") = Date.Now
        drKOPF("Firma") = GLDLLVar.Firma
        drKOPF("Firma_Bezeichnung") = Firmenname
        ' H_DATUM is formatted as a short date for the current culture. The time below uses a
        ' 24-hour HH:mm format.
        drKOPF("Datum") = iBSDate(H_DATUM.Value).ToString("d")
        drKOPF("Uhrzeit") = TimeOfDay.ToString(("HH:mm"))
        drKOPF("Benutzer_kurz") = GLDLLVar.Benutzer
        drKOPF("Benutzer") = GLDLLVar.Benutzername
        drKOPF("Anwendungs_Name") = My.Application.Info.ProductName
        drKOPF("Anwendungs_Release") = My.Application.Info.Version.ToString
        drKOPF("Anwendungs_Copyright") = My.Application.Info.Copyright
        drKOPF("Programm_Name") = "KAL265"
        drKOPF("FORMULAR") = DD_DV.Value
        drKOPF("Verteiler_Drucker") = DD_DRU.Text
        drKOPF("Projektnummer") = iBSStr(PROJEKT_NR).Trim
        drKOPF("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        drKOPF("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        drKOPF("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        ' The client name is looked up by the BAUHERR1 ident with a parameterized ODBC query. The
        ' query replaces the form-level adapter command and the dtGLADRES table.
        Using CMD As New Odbc.OdbcCommand
            Try
                CMD.Parameters.Clear()
                CMD.Connection = cnnPGMDBIBS
                CMD.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                CMD.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
                CMD.CommandType = CommandType.Text
                daGLADRES.SelectCommand = CMD
                dtGLADRES = New DataTable
                daGLADRES.Fill(dtGLADRES)
                ' An unknown ident does not fail. The report shows a notice naming the missing
                ' ident instead of a name.
                If dtGLADRES.Rows.Count = 0 Then
                    drKOPF("AG Name 1") = "Identnummer: " & iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & " nicht vorhanden!"
                Else
                    drKOPF("AG Name 1") = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
                End If

            Catch ex As Exception
                Dim FF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                ' On a query error the routine stops here, so the two EFB fields below stay unset
                ' in the row.
                Exit Sub
            End Try
        End Using

        drKOPF("EFB:Vergabenummer") = H_VNR.Value
        drKOPF("EFB:Erläuterung") = H_TX.Value

    End Sub

    ''' <summary>
    ''' Opens the List &amp; Label designer for the given template, bound to the same data set,
    ''' table and project type as the print. This way the designer offers exactly the fields the
    ''' print will supply.
    ''' </summary>
    Private Sub L_LLDESIGNER(ue_WOHER As String, _vorlage As String)

        Dim LL As ListLabel = Nothing
        Try
            Try
                LL = New ListLabel     ' combit List & Label anlegen
                LL.LicensingInfo = GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim FF As New GL.Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
                ' Without a licensed List & Label instance the designer cannot start, so the
                ' routine leaves after reporting the error.
                Exit Sub
            End Try

            LL.CompressStorage = True       ' Projekt wird komprimiert gespeichert
            LL.DataSource = LLDRUCK       ' Daten aus unserem DataSet
            LL.DataMember = "KOPF"        ' werden an diese LL-Tabelle geliefert
            LL.AutoMasterMode = LlAutoMasterMode.AsFields
            LL.AutoDialogTitle = "Vorlagen-Name: KAL265..." 'Titelzeile für den Designer
            LL.AutoProjectType = LlProject.List
            LL.AutoProjectFile = _vorlage
            ' The file-selection dialog is suppressed, so the designer opens the template chosen
            ' in DD_DV directly.
            LL.AutoShowSelectFile = False
            LL.Design()    ' Designen
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Fehler beim Designer. [" & ex.Message & "]")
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
            ' The List & Label instance is disposed on every path, including designer errors.
            If LL IsNot Nothing Then LL.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Lists every KAL265*.LST template directly in DRUCKVORLAGEN as a dropdown entry and
    ''' preselects the first one. It then shows that template's comment in DRUVOR_KOM.
    ''' </summary>
    Private Sub L_HOLE_DV()
        Dim _S As String = ""
        dtAnzeige = New DataTable
        With dtAnzeige.Columns
            .Add("KEY_", GetType(String))
            .Add("TEXT", GetType(String))
            .Add("PFAD", GetType(String))
            .Add("VERZ", GetType(String))
            .Add("KOMM", GetType(String))
        End With
        Dim _datei As String = ""
        Dim _zeichen As String = ""
        Dim _kommentar As String = ""
        Dim _pos As Integer = 0

        Dim LLK As New GL.LLKommentar

        If My.Computer.FileSystem.DirectoryExists(DRUCKVORLAGEN) Then
            For Each _datei In My.Computer.FileSystem.GetFiles(DRUCKVORLAGEN, FileIO.SearchOption.SearchTopLevelOnly, "KAL265*.LST")
                drAnzeige = dtAnzeige.NewRow
                drAnzeige("KEY_") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(_datei)).Trim
                drAnzeige("TEXT") = "Druck EFB 1a"
                drAnzeige("PFAD") = iBSStr(_datei).Trim
                drAnzeige("VERZ") = System.IO.Path.GetDirectoryName(_datei)
                ' KOMM is the display text. When a comment exists, it joins key and comment with
                ' "-->", the separator that L_DRUCKEN_AUS and the comment lookup split on to get
                ' the key back.
                If iBSStr(_kommentar).Trim = "" Then
                    drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(_datei)).Trim
                Else
                    drAnzeige("KOMM") = iBSStr(System.IO.Path.GetFileNameWithoutExtension(_datei)).Trim & "-->" & iBSStr(_kommentar).Trim
                End If
                dtAnzeige.Rows.Add(drAnzeige)
                _pos = _pos + 1
                ' The first template found becomes the default selection.
                If _S = "" Then
                    _S = drAnzeige("KOMM")
                End If
            Next
        End If

        ' With no matching template, the user is told, and the dropdown is left unbound.
        If _pos = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Für das Programm existiert 'noch' keine Druckvorlage!")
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

        Else
            DD_DV.Appearance.ForeColor = FARBE_ANZ_V
            DD_DV.Appearance.BackColor = FARBE_ANZ_H
            DD_DV.DataSource = dtAnzeige
            DD_DV.ValueMember = "KEY_"
            DD_DV.DisplayMember = "KOMM"
            DD_DV.Value = _S

            ' A template whose comment cannot be read is silently ignored, so the missing comment
            ' does not block printing.
            Try
                Dim _dvs() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)

                LLK.LeseKommentar(DRUCKVORLAGEN & "\" & _dvs(0) & ".LST", GLDLLVar.LL_LicensingInfo, DRUVOR_KOM.Text, "")
            Catch ex As Exception

            End Try
        End If


    End Sub


End Class
