' Produces a wage-rate list report: it reads the KASLON rows for one firm, catalogue and number
' range, and copies each into a two-table DataSet, LLDRUCK. That DataSet has one KOPF header row
' and one DATEN row per wage entry, joined through the Verbindung column. L_AUSGABE then hands
' LLDRUCK to the combit List & Label wrapper LLAufruf for preview, PDF or printer output, or calls
' L_LLDESIGNER, which opens the same DataSet in the report designer. Both paths depend on LLDRUCK
' being built first in L_AUSGABE. The form-level state they share includes LLDRUCK, dtDRUCK,
' dtPROTO, DruckenAktiv and AnzahlHinweise, plus the ASKText/DollarStatus pair used for every
' dialog.
Imports CYLARIA.ENTW.iBS.SER2.DSER
Imports CYLARIA.ENTW.iBS.SER2.DBS
Imports GL
Imports GL.iBSVariable

Partial Class KASLO024
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_AUSGABE()

        ' Clears the status line and repaints first, so the form shows a clean state before the
        ' long-running query and print work starts.
        Me.iBS_SetStatusText("")
        Me.Refresh()

        Try
            DruckVorlage = DirectCast(DD_DV, Infragistics.Win.UltraWinGrid.UltraCombo).Text
        Catch ex As Exception
            DruckVorlage = DirectCast(DD_DV, Infragistics.Win.UltraWinGrid.UltraCombo).Text
        End Try
        Try

            ' The DataSet is named after the chosen template, and its extended properties record
            ' the template, the list project type, the AsVariables master mode and KOPF as the
            ' data member. These match what LLAufruf.Starten and L_LLDESIGNER receive further
            ' down.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            ' A failure while building the tables is only reported here, and execution still
            ' continues into the query.
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            Dim LLDACopf As DataTable
            LLDACopf = New DataTable("KOPF")
            LLDACopf.Columns.Add("Bezeichnung", GetType(String))
            LLDACopf.Columns.Add("Verbindung", GetType(String))
            LLDACopf.Columns.Add("Firma", GetType(Decimal))
            LLDACopf.Columns.Add("Firma_Bezeichnung", GetType(String))
            LLDACopf.Columns.Add("Datum", GetType(String))
            LLDACopf.Columns.Add("Anzahl", GetType(String))
            LLDACopf.Columns.Add("Verteiler_Drucker", GetType(String))
            LLDRUCK.Tables.Add(LLDACopf)

            Dim LLDAPos As DataTable
            LLDAPos = New DataTable("DATEN")
            LLDAPos.Columns.Add("Verbindung", GetType(String))
            LLDAPos.Columns.Add("Gruppe", GetType(String))
            LLDAPos.Columns.Add("Nummer", GetType(String))
            LLDAPos.Columns.Add("Bezeichnung", GetType(String))
            LLDAPos.Columns.Add("ME", GetType(String))
            LLDAPos.Columns.Add("Lohnansatz", GetType(String))
            LLDRUCK.Tables.Add(LLDAPos)

            ' Relation V0 ties each DATEN row to the KOPF row with the same Verbindung value.
            ' Every row below is given "Daten", so all line rows hang under the single header row.
            LLDRUCK.Relations.Add(New DataRelation("V0", LLDACopf.Columns("Verbindung"), LLDAPos.Columns("Verbindung")))

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        End Try

        '**********************************
        Dim cmdLO As New Odbc.OdbcCommand

        'Vorbereitung
        cmdLO.Parameters.Clear()
        Dim HDRROW As DataRow

#Region " Lohndaten einlesen und drucken... "
        Try

            ' The filter is the firm, the catalogue chosen in DD_KAT and an inclusive number range
            ' taken from LO_VON and LO_BIS, with the results sorted by NUMMER.
            cmdLO.Connection = cnnPGMKAIBS
            cmdLO.CommandText = "SELECT * FROM KASLON WHERE FIRMA = ? AND " &
                                "KATALOG = ? AND " &
                                "NUMMER >= ? AND " &
                                "NUMMER <= ? " &
                                "ORDER BY NUMMER"

            cmdLO.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = LO_FIRMA
            cmdLO.Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = DirectCast(DD_KAT, Infragistics.Win.UltraWinGrid.UltraCombo).Value
            ' ODBC binds parameters by position, not by name, so the two parameters both named
            ' "NUMMER" fill the first and second NUMMER placeholders in the order they are added
            ' (from, then to).
            cmdLO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(LO_VON.Value).Trim
            cmdLO.Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = iBSStr(LO_BIS.Value).Trim
            cmdLO.CommandType = CommandType.Text
            daDRUCK.SelectCommand = cmdLO

            ' A fresh table is filled on every call, so rows from an earlier run never carry over
            ' into the count or the output.
            dtDRUCK = New DataTable
            dtDRUCK.Clear()
            daDRUCK.Fill(dtDRUCK)
            If dtDRUCK.Rows.Count = 0 Then

                ' Dialogs are built by writing keyed items into ASKText: T0-T5 are text lines,
                ' B0-B5 are button captions (an empty caption means no button) and BI is the icon
                ' code. ASK then shows the dialog, and the chosen button comes back in
                ' DollarStatus, which is reset to 0 beforehand.
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Lohn im Von/Bis-Bereich vorhanden!")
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

                ' With an empty range the method stops here, before the progress bar or the panel
                ' are touched, and puts the cursor back in the from-field for a new input.
                LO_VON.Focus()
                Exit Sub

            End If

            'Kopf
            Try
                HDRROW = LLDRUCK.Tables("KOPF").NewRow

                HDRROW("Verbindung") = "Daten"
                HDRROW("Verteiler_Drucker") = Me.DD_DRU.Text
                ' The number is formatted as text and stored in a Decimal column, so the DataTable
                ' converts it back into a number.
                HDRROW("Firma") = AppVar.FIRMA.ToString("##0")
                HDRROW("Firma_Bezeichnung") = AppVar.BEZ_FIRMA
                HDRROW("Datum") = Date.Today
                ' Datum is a String column, so the date is already stored as text. Only its first
                ' ten characters are kept, which drops the time-of-day part.
                HDRROW("Datum") = HDRROW("Datum").substring(0, 10)
                HDRROW("Anzahl") = iBSInt(dtDRUCK.Rows.Count).ToString("#####0")
                LLDRUCK.Tables("KOPF").Rows.Add(HDRROW)
            Catch ex As Exception
                Dim FM As New Fehlermeldung(New StackTrace, ex, False)
                ' If the header row cannot be built, the method leaves before any output starts.
                Exit Sub
            Finally

            End Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            DruckenAktiv = True
            AnzahlHinweise = 0
            Me.iBS_SetStatusText("Druckausgabe aktiv...")
            Me.Refresh()
            ' The progress bar is switched on with the row count here. Every later exit inside
            ' this region (cancel, error, normal end) switches it off again with "AUS", 0.
            L_PB_ANZ("EIN", dtDRUCK.Rows.Count)

            HDRROW = LLDRUCK.Tables("DATEN").NewRow

            Me.PANEL_VOR.Visible = False
            Me.iBS_SetStatusText("Drucken Lohn aktiv...")
            Me.Refresh()

            ' The protocol table is recreated on each run, so the notepad log at the end holds
            ' only entries from this print run.
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String))

            Dim FA_TEXT As String = ""

            ' For each row the loop steps the progress bar and shows the current number and name
            ' in LO_VON/LB_VON. It then sets H_NUMMER and calls L_ANZ. The DATEN row takes its
            ' text, rate and unit from BEZ, STD and H_ME, so those values are whatever the
            ' controls hold once L_ANZ has run.
            For i As Int32 = 0 To dtDRUCK.Rows.Count - 1
                Me.UPB.PerformStep()
                System.Threading.Thread.Sleep(20)
                LO_VON.Value = iBSStr(dtDRUCK.Rows(i).Item("NUMMER")).Trim
                LB_VON.Text = iBSStr(dtDRUCK.Rows(i).Item("BEZ")).Trim
                Me.Refresh()

                H_NUMMER.Value = iBSStr(dtDRUCK.Rows(i).Item("NUMMER")).Trim
                Call L_ANZ() 'Wie viele Lohndaten identifizieren... 

                ' DoEvents lets queued UI events run during the loop. If one of them cleared
                ' DruckenAktiv, the check below treats it as a cancel by the user.
                Application.DoEvents()

                ' On cancel the user is told, the progress bar and cursor are reset, and the whole
                ' form is closed instead of returning to the input panel.
                If DruckenAktiv = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Der Druckvorgang wurde vom Benutzer abgebrochen!")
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

                    F7.Text = "F7: Ende"
                    DruckenAktiv = False
                    L_PB_ANZ("AUS", 0)
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    Me.Close()
                    Exit Sub

                End If

                HDRROW = LLDRUCK.Tables("DATEN").NewRow

                HDRROW("Verbindung") = "Daten"
                HDRROW("Gruppe") = "100"
                HDRROW("Nummer") = H_NUMMER.Value
                HDRROW("Bezeichnung") = BEZ.Value
                ' The rate is formatted with three decimals and group separators.
                HDRROW("Lohnansatz") = iBSDec(STD.Value).ToString("###,###,##0.000")
                ' A zero rate prints as blank. The comparison uses the comma-decimal form "0,000",
                ' so it only matches when the current culture formats decimals with a comma.
                If HDRROW("Lohnansatz") = "0,000" Then HDRROW("Lohnansatz") = ""
                HDRROW("ME") = H_ME.Value
                LLDRUCK.Tables("DATEN").Rows.Add(HDRROW)
            Next

            L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            ' On any error during reading or row building, the error is reported, the progress bar
            ' and panel are restored, the status text is cleared and nothing is printed.
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
            DruckenAktiv = False
            L_PB_ANZ("AUS", 0)
            Me.PANEL_VOR.Visible = True
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Me.iBS_SetStatusText("")
            Exit Sub
        Finally
            ' The command is disposed on every path out of this block, including the early Exit
            ' Sub statements.
            If Not (cmdLO Is Nothing) Then cmdLO.Dispose()
        End Try
#End Region


        Me.PANEL_VOR.Visible = True

        '***********************************
        Dim Ausgabedatei As String = ""

        Try


            Dim LLA As LLAufruf.CLSAusgabeFormat

            ' The PDF checkbox takes priority over the preview checkbox. If neither is checked,
            ' the output goes to the printer.
            LLA = LLAufruf.CLSAusgabeFormat.Vorschau
            If CB_PDF.Checked = True Then
                LLA = LLAufruf.CLSAusgabeFormat.PDF   'LL10
            ElseIf CB_VOR.Checked Then
                LLA = LLAufruf.CLSAusgabeFormat.Anzeige
            Else
                LLA = LLAufruf.CLSAusgabeFormat.Drucker
            End If

            Dim DruckvorlagenDatei As String   'ACHTUNG !!!
            GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            ' The template file is DRUCKVORLAGEN\<template name>.LST, and the designer and the
            ' output call both receive this same path.
            DruckvorlagenDatei = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"

            ' The PDF target is unique per user in TMPDIR. An existing file is removed first so
            ' the new output can replace it.
            Ausgabedatei = TMPDIR & "LO024_" & AppVar.BENUTZER & ".PDF"
            If System.IO.File.Exists(Ausgabedatei) Then
                Try : System.IO.File.Delete(Ausgabedatei) : Catch ex As Exception
                    ' A failed delete is treated as the file being held open by a viewer. The code
                    ' scans the processes that have a main window for a likely PDF viewer.
                    Dim pCol() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcesses()
                    For Each pcoP As System.Diagnostics.Process In pCol
                        If pcoP.MainWindowHandle <> IntPtr.Zero Then
                            ' A process counts as a viewer if its name contains "acrord32" or
                            ' appears anywhere inside the configured PDFVIEWER or PDFVIEWER_USER
                            ' strings. For example, a viewer path ending in "\viewer.exe" matches
                            ' a process named "viewer".
                            If pcoP.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or PDFVIEWER.ToLower.IndexOf(pcoP.ProcessName.ToLower) >= 0 Or PDFVIEWER_USER.ToLower.IndexOf(pcoP.ProcessName.ToLower) >= 0 Then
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
                                ' DollarStatus 1 is the first button ("OK, Anzeige beenden"). That
                                ' answer kills the first matching process and waits half a second
                                ' for it to release the file; any other answer abandons the
                                ' output.
                                If DollarStatus = 1 Then
                                    pcoP.Kill()
                                    System.Threading.Thread.Sleep(500)
                                    Exit For
                                Else
                                    Exit Sub
                                End If

                            End If
                        End If
                    Next pcoP
                End Try
                ' The second delete attempt decides: if the file is still locked, the user is told
                ' and nothing is generated.
                Try : System.IO.File.Delete(Ausgabedatei) : Catch ex As Exception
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

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Data collection is finished at this point, so DruckenAktiv is cleared before control
            ' passes to the report engine.
            DruckenAktiv = False

            Me.iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' In designer mode the method opens the designer on the collected data and returns
            ' without producing output or showing the summary dialog.
            If LLDesignerAufrufen Then
                Call L_LLDESIGNER("", DruckvorlagenDatei)   'Starten/Definieren des LL-Designers
                Exit Sub

            Else

                Me.iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Me.Refresh()

                With New LLAufruf
                    ' Starten receives the DataSet with KOPF as the master table, the list project
                    ' type, the output format chosen above and the target file. A False result is
                    ' reported together with the target path.
                    If .Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, DruckvorlagenDatei, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables, LLA, Ausgabedatei) = False Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                        PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                        PutItemID(ASKText, "T2", Ausgabedatei)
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
                        ' Only after a successful PDF run, and only when WORD_Aufruf is set, is
                        ' the user offered to open the file in Word. Here B1 ("Ja") returns
                        ' DollarStatus 2.
                        If CB_PDF.Checked = True And WORD_Aufruf Then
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
                                    ' If the path does not contain ".pdf", the extension is
                                    ' appended before the file is passed to Word in quotes.
                                    If Ausgabedatei.ToLower.IndexOf(".pdf") >= 0 Then 'LL10
                                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & Ausgabedatei & Chr(34))
                                    Else
                                        System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & Ausgabedatei & ".pdf" & Chr(34))
                                    End If
                                Catch ex As Exception
                                    Dim FM As New Fehlermeldung(New StackTrace, ex, False)
                                End Try
                            End If
                        End If
                    End If
                End With
            End If

        Catch ex As Exception
            Dim FM As New Fehlermeldung(New StackTrace, ex, False)
        End Try


        Me.iBS_SetStatusText("")
        Me.Refresh()

        ' The summary reports the number of rows read. If AnzahlHinweise is non-zero, it also
        ' writes the dtPROTO entries to a per-user text file in TMPDIR and opens that file in
        ' notepad.
        If AnzahlHinweise = 0 Then

            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & dtDRUCK.Rows.Count & "' Lohndaten gedruckt.")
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
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & dtDRUCK.Rows.Count & "' Lohndaten gedruckt.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Bei '" & AnzahlHinweise & "' Lohn wurden Fehler und/oder Hinweise protokolliert!")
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

            Dim Datei As String
            Datei = TMPDIR & "\" & "024_" & AppVar.BENUTZER & ".txt"

            Dim objSWriter As System.IO.StreamWriter = System.IO.File.CreateText(Datei)
            ' Each line ends with an explicit CR LF pair. The first line names the time and the
            ' user who ran the print.
            objSWriter.Write("Druckprotokoll: " & Date.Now & " von: " & AppVar.BENUTZERNAME & ChrW(13) & ChrW(10))
            For Each DTROW As DataRow In dtPROTO.Rows
                objSWriter.Write(DTROW("TEXT") & ChrW(13) & ChrW(10))
            Next

            objSWriter.Close()
            System.Diagnostics.Process.Start("notepad.exe", Datei)
        End If

    End Sub

    ''' <summary>
    ''' Opens the List &amp; Label designer for the given template file, using LLDRUCK as the data
    ''' source with the same KOPF master and AsVariables settings that the output path uses. This is
    ''' how a template is laid out against the real columns. ue_WOHER is not read.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String,
                             ByVal _vorlage As String)

        Dim lbl As combit.Reporting.ListLabel = Nothing
        Try
            Try
                Try
                    ' If creating or licensing the engine fails, the error is reported and the
                    ' method returns. The outer Finally still runs and disposes any instance that
                    ' was created.
                    lbl = New combit.Reporting.ListLabel
                    lbl.LicensingInfo = GLDLLVar.LL_LicensingInfo
                Catch ex As Exception
                    Dim FM As New Fehlermeldung(New StackTrace, ex, False)
                    Exit Sub
                End Try

                lbl.CompressStorage = True
                lbl.DataSource = LLDRUCK
                lbl.DataMember = "KOPF"
                lbl.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables
                lbl.AutoDialogTitle = "Vorlagen-Name: LO024..."
                lbl.AutoProjectType = combit.Reporting.LlProject.List
                lbl.AutoProjectFile = _vorlage
                ' AutoShowSelectFile is False, so the designer opens the given template directly
                ' without a file-selection dialog.
                lbl.AutoShowSelectFile = False
                lbl.Design()
            Catch ex As Exception

                ' Designer errors are shown with their exception message in an error dialog
                ' instead of being passed on to the caller.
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

            End Try
        Finally
            ' The engine is disposed on every path, including after a failed Design call or the
            ' early exit above.
            If lbl IsNot Nothing Then lbl.Dispose()
        End Try

    End Sub

End Class
