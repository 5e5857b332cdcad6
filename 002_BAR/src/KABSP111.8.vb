' Builds the data for a List & Label list report from the open project and the bidder grid, then
' prints it, writes it out or opens the report designer. L_AUSGABE fills a DataSet with one header
' table (KOPF) and one detail table (DATEN) and links them through the shared "Verbindung" value.
' It reads the header from the first row of dtKABPRO and from address lookups through the shared
' BAR_Global adapter on cnnPGMDBIBS, and the details from the SPEIN grid rows. It then picks the
' output format and target file and hands the DataSet to GL.LLAufruf.Starten, or to L_LLDESIGNER
' when LLDesignerAufrufen is set. The DataSet stays in the form field LLDRUCK, so the designer
' sees the same data a print would get.
Imports GL
Imports System.IO
Imports System.IO.File
Imports System.Data.Odbc
Imports System.Data.SqlClient

Partial Friend Class KABSP111
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Druck"

    Private Sub L_AUSGABE()
        Try
            ' The template name picked in DD_DV names the DataSet and, with DRUCKVORLAGEN and
            ' ".LST", builds the template path further down.
            DruckVorlage = DD_DV.Text
        Catch ex As Exception
            DruckVorlage = DD_DV.Text
        End Try
        Try
            ' A new DataSet is built on each call, so no rows from an earlier print carry over.
            ' The extended properties hold the same project type, master mode and data member that
            ' are later passed to Starten and to the designer.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List") ' List = LlProject.List (Listen-Projekt)
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables") ' AsVariables = LlAutoMasterMode.Asvariables (Kopfdaten) 
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF") 'KOPF = DtKopf.TableName als Variablen LL_KOPF_ und diese als Relation in die Liste legen
            'Druckdatei1
            Dim dtKOPF As New DataTable("KOPF")
            dtKOPF.Columns.Add("Bezeichnung", GetType(String))
            dtKOPF.Columns.Add("Verbindung", GetType(String))
            dtKOPF.Columns.Add("Firma", GetType(Decimal))
            dtKOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
            dtKOPF.Columns.Add("Datum", GetType(String))
            dtKOPF.Columns.Add("Verteiler_Drucker", GetType(String))
            dtKOPF.Columns.Add("Projektnummer", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_1", GetType(String))
            dtKOPF.Columns.Add("Projektnummer - Kubez1", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_2", GetType(String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_3", GetType(String))
            dtKOPF.Columns.Add("Projekt_Submission", GetType(String))
            dtKOPF.Columns.Add("AG Name 1", GetType(String))

            LLDRUCK.Tables.Add(dtKOPF)

            ' Only this one KOPF row is ever added. Every DATEN row hangs under it through the
            ' relation built at the end.
            Dim r As DataRow = LLDRUCK.Tables("KOPF").NewRow
            r("Verbindung") = "Daten"

            ' The company name is the default and is replaced below only when the project has a
            ' bidder address that can be found.
            r("Firma_Bezeichnung") = GL.iBSVariable.GLDLLVar.Firmenname
            r("Datum") = Date.Today.ToString("dd.MM.yyyy")
            r("Verteiler_Drucker") = DD_DRU.Text
            ' A BIETER ident greater than zero triggers an address lookup, and that address's
            ' NAME1 replaces the company name. If the lookup fails, the error is swallowed and the
            ' default name stays.
            If iBSInt(dtKABPRO.Rows(0)("BIETER")) > 0 Then
                Using Cmd As New OdbcCommand
                    Try
                        Cmd.Parameters.Clear()
                        Cmd.Connection = cnnPGMDBIBS
                        Cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                        Cmd.Parameters.Add("IDENT", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("BIETER"))
                        Cmd.CommandType = CommandType.Text
                        ' BAR_Global.dtGLADRES is replaced on every lookup. After this method it
                        ' holds the result of the last query, the BAUHERR1 address.
                        BAR_Global.daGLADRES.SelectCommand = Cmd
                        BAR_Global.dtGLADRES = New DataTable
                        BAR_Global.daGLADRES.Fill(BAR_Global.dtGLADRES)
                        If BAR_Global.dtGLADRES.Rows.Count > 0 Then
                            r("Firma_Bezeichnung") = iBSStr(BAR_Global.dtGLADRES.Rows(0)("NAME1")).Trim
                        End If
                    Catch ex As Exception

                    End Try
                End Using
            End If

            r("Projektnummer") = iBSStr(PROJEKT_NR).Trim
            r("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            r("Projektnummer - Kubez1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            r("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            r("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim
            ' An empty or unset submission date comes out as the minimum Date. In a dd.MM.yyyy
            ' culture that formats as "01.01.0001", and the next line blanks it.
            r("Projekt_Submission") = iBSDate(dtKABPRO.Rows(0)("SUBMISSION")).ToString("d")
            If r("Projekt_Submission") = "01.01.0001" Then r("Projekt_Submission") = ""
            'Hier jetzt die AG Name 1 zuordnen als Kriterium
            Using Cmd As New OdbcCommand
                Try
                    Cmd.Parameters.Clear()
                    Cmd.Connection = cnnPGMDBIBS
                    Cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    ' The BAUHERR1 lookup has no guard on zero. An ident with no address row
                    ' prints "Identnummer: <ident> nicht vorhanden!" in place of a name.
                    Cmd.Parameters.Add("IDENT", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))
                    Cmd.CommandType = CommandType.Text
                    BAR_Global.daGLADRES.SelectCommand = Cmd
                    BAR_Global.dtGLADRES = New DataTable
                    BAR_Global.daGLADRES.Fill(BAR_Global.dtGLADRES)
                    If BAR_Global.dtGLADRES.Rows.Count = 0 Then
                        r("AG Name 1") = "Identnummer: " & iBSInt(dtKABPRO.Rows(0)("BAUHERR1")) & " nicht vorhanden!"
                    Else
                        r("AG Name 1") = iBSStr(BAR_Global.dtGLADRES.Rows(0)("NAME1")).Trim
                    End If
                Catch ex As Exception
                    Dim strace As New StackTrace
                    Dim neuerfehler As New GL.Fehlermeldung(strace, ex, False, "")
                    ' A failed lookup here reports the error and ends the whole print: the KOPF
                    ' row is never added and nothing is output.
                    Return
                End Try
            End Using

            LLDRUCK.Tables("KOPF").Rows.Add(r)

            ' The detail columns are text because the values are copied as shown in the grid. Only
            ' Bieter_Angebotssumme_mit_Nachlass_Dez holds a numeric copy.
            Dim dtDATEN As New DataTable("DATEN")
            dtDATEN.Columns.Add("Verbindung", GetType(String))
            dtDATEN.Columns.Add("Gruppe", GetType(String))
            dtDATEN.Columns.Add("Bieter_Name", GetType(String))
            dtDATEN.Columns.Add("Bieter_Kommentar", GetType(String))
            dtDATEN.Columns.Add("Bieter_Angebotssumme_ohne_Nachlass", GetType(String))
            dtDATEN.Columns.Add("Bieter_Nachlass_P", GetType(String))
            dtDATEN.Columns.Add("Bieter_Nachlass_B", GetType(String))
            dtDATEN.Columns.Add("Bieter_Angebotssumme_mit_Nachlass", GetType(String))
            dtDATEN.Columns.Add("Bieter_Angebotssumme_mit_Nachlass_Dez", GetType(Decimal))
            dtDATEN.Columns.Add("Bieter_Prozentsatz", GetType(String))
            dtDATEN.Columns.Add("Bieter_Anzahl", GetType(String))
            dtDATEN.Columns.Add("Bieter_Nebenangebot", GetType(String))
            LLDRUCK.Tables.Add(dtDATEN)

            Dim iBieterAnzahl As Integer = 0
            ' Grid rows with a blank BIE cell are skipped and are not counted. Each other row
            ' becomes one DATEN row in group "100".
            For I As Integer = 0 To SPEIN.Rows.Count - 1
                If iBSStr(SPEIN.Rows(I).Cells("BIE").Value).Trim = "" Then Continue For

                Dim rD As DataRow = LLDRUCK.Tables("DATEN").NewRow
                rD = LLDRUCK.Tables("DATEN").NewRow
                rD("Verbindung") = "Daten"
                rD("Gruppe") = "100"
                rD("Bieter_Name") = iBSStr(SPEIN.Rows(I).Cells("BIE").Value).Trim
                rD("Bieter_Kommentar") = iBSStr(SPEIN.Rows(I).Cells("KOM").Value).Trim
                rD("Bieter_Angebotssumme_ohne_Nachlass") = iBSStr(SPEIN.Rows(I).Cells("SUM").Value).Trim
                rD("Bieter_Nachlass_P") = iBSStr(SPEIN.Rows(I).Cells("ABP").Value).Trim
                ' The discount amount is computed rather than read from the grid: SUM times
                ' ABP/100, rounded half away from zero to two places. For example, 12345.67 at 2.5
                ' gives 308.64175, which becomes 308.64 and is formatted with the current
                ' culture's separators.
                rD("Bieter_Nachlass_B") = Math.Round(iBSDec(SPEIN.Rows(I).Cells("SUM").Value) * (iBSDec(SPEIN.Rows(I).Cells("ABP").Value) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                rD("Bieter_Angebotssumme_mit_Nachlass") = iBSStr(SPEIN.Rows(I).Cells("NEU").Value).Trim
                ' iBSDec of the same NEU cell gives the decimal copy next to the text value.
                rD("Bieter_Angebotssumme_mit_Nachlass_Dez") = iBSDec(SPEIN.Rows(I).Cells("NEU").Value)
                rD("Bieter_Prozentsatz") = iBSStr(SPEIN.Rows(I).Cells("PRO").Value).Trim
                rD("Bieter_Nebenangebot") = iBSStr(SPEIN.Rows(I).Cells("NA_").Value).Trim
                LLDRUCK.Tables("DATEN").Rows.Add(rD)
                iBieterAnzahl += 1
            Next

            ' One closing row in group "190" carries only the count of bidder rows added above.
            ' With an empty grid it is still added, with count 0.
            Dim rD1 As DataRow = LLDRUCK.Tables("DATEN").NewRow
            rD1 = LLDRUCK.Tables("DATEN").NewRow
            rD1("Verbindung") = "Daten"
            rD1("Gruppe") = "190"
            rD1("Bieter_Anzahl") = iBieterAnzahl.ToString("##0")
            LLDRUCK.Tables("DATEN").Rows.Add(rD1)

            ' Every row in both tables has Verbindung "Daten", so all DATEN rows are children of
            ' the single KOPF row. Adding the relation also puts a unique constraint on
            ' KOPF.Verbindung, so a second KOPF row with the same value would fail.
            LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtDATEN.Columns("Verbindung")))
        Catch ex As Exception
            Dim strace As New StackTrace
            Dim neuerfehler As New GL.Fehlermeldung(strace, ex, False, "")
            Return
        End Try

        Dim ausgabedatei As String = ""
        Try
            ' PDF wins over preview. With neither box checked, the output goes to the default
            ' printer.
            Dim ausfo As GL.LLAufruf.CLSAusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.DruckerAuswahlDialog
            If CB_PDF.Checked Then
                ausfo = GL.LLAufruf.CLSAusgabeFormat.PDF
            Else
                If CB_VOR.Checked Then
                    ausfo = GL.LLAufruf.CLSAusgabeFormat.Vorschau
                Else
                    ausfo = GL.LLAufruf.CLSAusgabeFormat.StandardDrucker
                End If
            End If
            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            Dim vorlage As String = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"
            ' The temp folder is used when no Bauakte project is set or CB_BA is unchecked. The
            ' else branch then rebuilds BAUAKTE_PROJEKT from BAUAKTE and BAUAKTE_PR.
            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then ' Ausgabe der Liste/PDF in temporäres Verzeichnis

                ' The temp file name is fixed per user, so each print replaces the last. The old
                ' file must be deleted first, and that fails while a viewer still holds it open.
                ausgabedatei = TMPDIR & "KABSP111_" & AppVar.BENUTZER & ".PDF"
                If System.IO.File.Exists(ausgabedatei) Then
                    Try
                        System.IO.File.Delete(ausgabedatei)
                    Catch ex As Exception
                        Dim AktProz As System.Diagnostics.Process()
                        AktProz = System.Diagnostics.Process.GetProcesses
                        For Each p As Process In AktProz
                            If Not p.MainWindowHandle = IntPtr.Zero Then
                                ' A process counts as the viewer if it has a main window and
                                ' either its name contains "acrord32" or its name appears inside
                                ' the PDFVIEWER or PDFVIEWER_USER setting. Only the first match is
                                ' offered for closing.
                                If p.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or PDFVIEWER.ToLower.IndexOf(p.ProcessName.ToLower) >= 0 Or PDFVIEWER_USER.ToLower.IndexOf(p.ProcessName.ToLower) >= 0 Then ' Adobe Readerwird beendet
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
                                    ' On a DollarStatus of 1 after ASK, the viewer is killed and
                                    ' given 500 ms to release the file before the second delete.
                                    ' Any other answer ends the print.
                                    If DollarStatus = 1 Then
                                        p.Kill()
                                        System.Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Return
                                    End If
                                End If
                            End If
                        Next
                    End Try
                    ' This second delete runs even when the first one worked, because File.Delete
                    ' does not throw for a file that no longer exists. If no viewer matched or the
                    ' kill did not free the file, this delete fails and the print is stopped.
                    Try
                        System.IO.File.Delete(ausgabedatei)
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
                        Me.iBS_SetStatusText("")
                        Me.Refresh()
                        Return
                    End Try
                End If
            Else ' Systemdatum für Titel verwenden, Ausgabe der Liste/PDF in Bauakte
                Dim PM As Integer = 0
                Dim stMonat As String
                Dim stTag As String
                Dim stStunde As String
                Dim stMinute As String
                Dim stSekunde As String
                Dim DatumUhrzeit As String

                ' Each date and time part is read as text and left-padded to two digits. For
                ' example, a month of 3 becomes "03", giving a name of the form
                ' yyyy_MM_dd__HH_mm_ss.
                stMonat = DateTime.Now.Month
                PM = stMonat.Length
                If PM = 1 Then
                    stMonat = 0 & stMonat
                End If
                stTag = DateTime.Now.Day
                PM = stTag.Length
                If PM = 1 Then
                    stTag = 0 & stTag
                End If
                stStunde = DateTime.Now.Hour
                PM = stStunde.Length
                If PM = 1 Then
                    stStunde = 0 & stStunde
                End If
                stMinute = DateTime.Now.Minute
                PM = stMinute.Length
                If PM = 1 Then
                    stMinute = 0 & stMinute
                End If
                stSekunde = DateTime.Now.Second
                PM = stSekunde.Length
                If PM = 1 Then
                    stSekunde = 0 & stSekunde
                End If

                DatumUhrzeit = DateTime.Now.Year & "_" & stMonat & "_" & stTag & "__" & stStunde & "_" & stMinute & "_" & stSekunde
                If iBSStr(BAUAKTE_PR).Trim = "" Then
                    BAUAKTE_PROJEKT = BAUAKTE
                Else
                    BAUAKTE_PROJEKT = BAUAKTE & "\" & BAUAKTE_PR
                End If
                ' The Bauakte file name has no extension, unlike the temp file. It adds the time
                ' stamp and the user name in brackets, so repeated prints do not overwrite each
                ' other.
                ausgabedatei = BAUAKTE_PROJEKT & "\" & DatumUhrzeit & "_Zuschlagsfaktoren_[" & AppVar.BENUTZER & "]"

                ' The project folder below BAUAKTE is created on demand, so the first print into a
                ' new project does not fail on a missing folder.
                If Not Directory.Exists(BAUAKTE_PROJEKT) Then
                    Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If

            End If

            Cursor.Current = Cursors.WaitCursor
            Me.iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()
            ' In designer mode the template is opened with the data just built and nothing is
            ' printed. The early return leaves PANEL_DRUCK showing.
            If LLDesignerAufrufen Then
                L_LLDESIGNER("", vorlage)
                Me.iBS_SetStatusText("")
                Me.Refresh()
                Return
            End If
            Me.iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()
            Dim llaufruf As New GL.LLAufruf
            ' Starten gets the same template, DataSet, data member "KOPF", list project and
            ' AsVariables mode as the extended properties. A False result shows the target file in
            ' the message so the path can be checked.
            If llaufruf.Starten(GL.iBSVariable.GLDLLVar.LL_LicensingInfo, GL.iBSVariable.GLDLLVar.Benutzer, vorlage, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables, ausfo, ausgabedatei) = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                PutItemID(ASKText, "T2", ausgabedatei)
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
            End If
        Catch ex As Exception
            Dim strace As New StackTrace
            Dim neuerfehler As New GL.Fehlermeldung(strace, ex, False, "")
        End Try
        ' This is reached after a successful output, after the failure message or after an
        ' exception. It is not reached after any of the earlier returns.
        Me.iBS_SetStatusText("")
        Me.Refresh()
        PANEL_DRUCK.Hide()

    End Sub

    ''' <summary>
    ''' Opens the List &amp; Label designer for _vorlage over the current LLDRUCK, so L_AUSGABE must
    ''' have filled LLDRUCK first. ue_WOHER is not read.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)
        Dim ll As combit.Reporting.ListLabel = Nothing
        Try
            Try
                ll = New combit.Reporting.ListLabel
                ll.LicensingInfo = GL.iBSVariable.GLDLLVar.LL_LicensingInfo
            Catch ex As Exception
                Dim strace As New StackTrace
                Dim neuerfehler As New GL.Fehlermeldung(strace, ex, False, "")
                ' This return still passes through the outer Finally, where ll may be Nothing;
                ' hence the null check there.
                Return
            End Try
            ll.CompressStorage = True ' komprimierte Vorlagen (Dateiendung LL18Z, LL18PZ)
            ' The data source, data member, master mode and project type match what L_AUSGABE
            ' passes to Starten, so the designer offers the same fields and variables as the
            ' print.
            ll.DataSource = LLDRUCK
            ll.DataMember = "KOPF"
            ll.AutoMasterMode = combit.Reporting.LlAutoMasterMode.AsVariables ' AsVariables = LlAutoMasterMode.Asvariables (Kopfdaten)
            ll.AutoDialogTitle = "Vorlagen-Name: KABSP111..."
            ll.AutoProjectType = combit.Reporting.LlProject.List ' List = LlProject.List (Listen-Projekt)
            ll.AutoProjectFile = _vorlage
            ' With file selection off, the designer opens the given template directly.
            ll.AutoShowSelectFile = False ' False = kein FileSelect anzeigen
            ll.Design()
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
            ' The ListLabel object is disposed on every path, including the early return after a
            ' failed creation.
            If ll IsNot Nothing Then ll.Dispose()
        End Try
    End Sub

#End Region

End Class
