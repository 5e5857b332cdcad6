' Builds a two-table report DataSet from the KASTL rows of one firm and catalogue within a from/to
' number range, then passes it to LLAufruf for printer, preview or PDF output. The DataSet holds
' one KOPF header row and many DATEN rows, joined by the constant key "Daten". For each fetched
' number the method sets H_NUMMER, calls L_ANZ, and only then copies values from form controls and
' the EKANZ grid, so the rows show whatever those controls hold after that call. DruckenAktiv is
' checked after Application.DoEvents on every row, so a cancel during the loop stops the run and
' closes the form. Option Strict Off is needed for the late-bound Substring call and the
' comparisons of row values with strings.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.Odbc
Imports System.Math
Imports Microsoft.CSharp
Imports Microsoft.VisualBasic
Imports BAR.BAR_Subs
Imports iBSComponents2
Imports ClassLibrary1
Imports Aloaha_ZUGFeRD
Imports Infragistics.Win.UltraWinGrid
Imports System.Security.Cryptography
Imports GL
Imports GL.iBSVariable

Partial Friend Class KASTL030
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub L_AUSGABE()

        ' The DruckVorlage field is cleared first, so a failure further down leaves no template
        ' name from an earlier run.
        DruckVorlage = ""
        iBS_SetStatusText("")
        Me.Refresh()

        Try
            DruckVorlage = DD_DV.Text
        Catch ex As Exception
            DruckVorlage = DD_DV.Text
            Exit Try
        End Try

        Try
            ' The DataSet is named after the chosen template, and its extended properties pass the
            ' template name, project type, master mode and data member KOPF along with the data.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            '-Kopfdaten-Datatable----------------------
            Dim dtKOPF As New DataTable("KOPF")
            With dtKOPF
                .Columns.Add("Bezeichnung", GetType(String))
                .Columns.Add("Verbindung", GetType(String))
                .Columns.Add("Firma", GetType(Decimal))
                .Columns.Add("Firma_Bezeichnung", GetType(String))
                .Columns.Add("Datum", GetType(String))
                .Columns.Add("Anzahl", GetType(String))
                .Columns.Add("Verteiler_Drucker", GetType(String))
            End With
            LLDRUCK.Tables.Add(dtKOPF)

            '-Datendaten-Datatable----------------------
            Dim dtDATEN As New DataTable("DATEN")
            With dtDATEN
                .Columns.Add("Verbindung", GetType(String))
                .Columns.Add("Gruppe", GetType(String))

                .Columns.Add("TL_Nummer", GetType(String))
                .Columns.Add("TL_Bezeichnung", GetType(String))
                .Columns.Add("TL_ME", GetType(String))
                .Columns.Add("TL_Stunden", GetType(String))
                .Columns.Add("TL_Preis", GetType(String))
                .Columns.Add("TL_Faktor", GetType(String))
                .Columns.Add("TL_Leistung", GetType(String))

                .Columns.Add("EKT_Art", GetType(String))
                .Columns.Add("EKT_Stamm", GetType(String))
                .Columns.Add("EKT_Bezeichnung", GetType(String))
                .Columns.Add("EKT_ME", GetType(String))
                .Columns.Add("EKT_Kostenart", GetType(String))
                .Columns.Add("EKT_Ansatz", GetType(String))
                .Columns.Add("EKT_KoFa", GetType(String))
                .Columns.Add("EKT_Faktor", GetType(String))
                .Columns.Add("EKT_Leistung", GetType(String))
                .Columns.Add("EKT_Zuschlag", GetType(String))
                .Columns.Add("EKT_STD", GetType(String))
                .Columns.Add("EKT_EP", GetType(String))
            End With
            LLDRUCK.Tables.Add(dtDATEN)

            Dim relation As DataRelation

            ' The relation V0 links KOPF and DATEN on Verbindung. Every row written below uses
            ' "Daten" as that key, so all DATEN rows hang under the single KOPF row.
            relation = New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtDATEN.Columns("Verbindung"))
            LLDRUCK.Relations.Add(relation)

        Catch ex As Exception
            ' A failure while building the schema is only reported, and the method goes on to the
            ' query with whatever tables were created.
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        Finally

        End Try

        ' The command is disposed in the Finally at the end of the following Try, which also runs
        ' on the early Exit Sub for an empty result or a user cancel.
        Dim daCMD1 As New OdbcCommand

        daCMD1.Parameters.Clear()
        Try
            With daCMD1
                .Connection = cnnPGMKAIBS
                ' ODBC placeholders are bound by position, not by name. The parameters must
                ' therefore be added in the order FIRMA, KATALOG, from-number, to-number, even
                ' though two of them share the name NUMMER.
                .CommandText = "SELECT * FROM KASTL WHERE FIRMA = ? AND KATALOG = ? AND NUMMER >= ? AND NUMMER <= ? ORDER BY NUMMER"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = TL_FIRMA
                .Parameters.Add("KATALOG", OdbcType.Char).Value = DD_KAT.Value
                ' Both range bounds are trimmed text, so the database compares NUMMER as
                ' characters rather than as numbers.
                .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(STL_VON.Value).Trim
                .Parameters.Add("NUMMER", OdbcType.Char).Value = iBSStr(STL_BIS.Value).Trim
                .CommandType = CommandType.Text
            End With

            daDRUCK.SelectCommand = daCMD1
            ' A new table is created for every run, so rows from a previous print never carry
            ' over.
            dtDRUCK = New DataTable
            dtDRUCK.Clear()
            daDRUCK.Fill(dtDRUCK)

            ' With no rows in range, the user gets an information box, focus returns to the from
            ' field, and nothing is printed.
            If dtDRUCK.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Stammteilleistungen im Von/Bis-Bereich vorhanden!")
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
                STL_VON.Focus()
                Exit Sub
            End If

            'Kopfdaten----------------------
            Try
                'Write Header Row
                Dim dr As DataRow
                dr = LLDRUCK.Tables("KOPF").NewRow

                dr("Verbindung") = "Daten"
                dr("Verteiler_Drucker") = DD_DRU.Text
                ' Firma is a Decimal column, so the formatted text is converted back when it is
                ' stored.
                dr("Firma") = AppVar.FIRMA.ToString("##0")
                dr("Firma_Bezeichnung") = AppVar.BEZ_FIRMA
                ' The date is stored in a String column and then cut to its first ten characters.
                ' Under a short-date pattern such as dd.MM.yyyy, this leaves the date and drops
                ' the time part.
                dr("Datum") = Date.Today                                        'heutiges Datum
                dr("Datum") = dr("Datum").substring(0, 10)                      'Datum um Zeitangabe kürzen

                ' Anzahl is the number of fetched KASTL rows, written without thousands
                ' separators.
                dr("Anzahl") = iBSInt(dtDRUCK.Rows.Count).ToString("#####0")
                LLDRUCK.Tables("KOPF").Rows.Add(dr)
            Catch ex As Exception
                Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                Exit Sub
            Finally

            End Try

            Cursor.Current = Cursors.WaitCursor

            ' Setting DruckenAktiv to True arms the cancel check inside the loop, and
            ' AnzahlHinweise starts again from zero.
            DruckenAktiv = True
            AnzahlHinweise = 0
            iBS_SetStatusText("Druckausgabe aktiv...")
            Me.Refresh()
            ' The progress bar is sized to the row count, and the loop advances it one step per
            ' row.
            L_PB_ANZ("EIN", dtDRUCK.Rows.Count)

            Dim drNEU As DataRow = LLDRUCK.Tables("DATEN").NewRow
            ' PANEL_VOR stays hidden while the rows are built and is shown again once the loop has
            ' finished or failed past this point.
            PANEL_VOR.Visible = False

            iBS_SetStatusText("Drucken der Stammteilleistungen aktiv...")
            Me.Refresh()

            ' The protocol table is recreated empty for every run, and nothing in this method adds
            ' to it. Its lines, like AnzahlHinweise, can only come from code called during the
            ' loop and are written out at the end.
            dtPROTO = New DataTable("PROTO")
            dtPROTO.Columns.Add("TEXT", GetType(String))

            ' These totals feed the group 210 sum row. They are reset per part only when cost
            ' elements are printed.
            Dim ET_EP As Decimal = 0
            Dim ET_STD As Decimal = 0

            For INGRI As Integer = 0 To dtDRUCK.Rows.Count - 1

                UPB.PerformStep()
                ' The pause costs 20 ms per row, so a range of 500 parts adds at least ten seconds
                ' to the run.
                Threading.Thread.Sleep(20)

                ' The from field is overwritten with each current number. After a cancel it
                ' therefore shows the part at which printing stopped.
                STL_VON.Value = iBSStr(dtDRUCK.Rows(INGRI)("NUMMER")).Trim
                LB_VON.Text = iBSStr(dtDRUCK.Rows(INGRI)("BEZ")).Trim

                Me.Refresh()

                H_NUMMER.Value = iBSStr(dtDRUCK.Rows(INGRI)("NUMMER")).Trim

                ' The DATEN row below reads BEZ, H_ME, RAF, RAL, A_STD, A_KOS and the EKANZ grid,
                ' so it depends on the state these controls are in after this call.
                L_ANZ()

                ' DoEvents lets the form process clicks during the loop, which is the only way
                ' DruckenAktiv can become False here.
                Application.DoEvents()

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
                    Cursor.Current = Cursors.Default
                    ' A cancel closes the whole form and returns before the report is started. The
                    ' rows collected so far are discarded.
                    Me.Close()
                    Exit Sub
                End If

                'Datendaten----------------------
                drNEU = LLDRUCK.Tables("DATEN").NewRow

                ' Gruppe 100 marks the part-service line itself. Gruppe 200 marks cost-element
                ' lines and 210 marks the sum line, so the template can tell the three row kinds
                ' apart.
                drNEU("Verbindung") = "Daten"
                drNEU("Gruppe") = "100"

                drNEU("TL_Nummer") = H_NUMMER.Value
                drNEU("TL_Bezeichnung") = BEZ.Value
                drNEU("TL_ME") = H_ME.Value

                ' Faktor and Leistung are printed as "code = text" only when a code is entered,
                ' and otherwise left blank.
                If iBSStr(RAF.Value).Trim = "" Then
                    drNEU("TL_Faktor") = ""
                Else
                    drNEU("TL_Faktor") = iBSStr(RAF.Value).Trim & " = " & iBSStr(A_RAF.Text).Trim
                End If

                If iBSStr(RAL.Value).Trim = "" Then
                    drNEU("TL_Leistung") = ""
                Else
                    drNEU("TL_Leistung") = iBSStr(RAL.Value).Trim & " = " & iBSStr(A_RAL.Text).Trim
                End If
                ' The unit suffixes "h" and "€" are stripped from the display texts, so only the
                ' number goes into the report.
                drNEU("TL_Stunden") = iBSStr(A_STD.Text.Replace("h", "")).Trim
                drNEU("TL_Preis") = iBSStr(A_KOS.Text.Replace("€", "")).Trim

                LLDRUCK.Tables("DATEN").Rows.Add(drNEU)


                If CB_EKT.Checked = True Then

                    ET_EP = 0
                    ET_STD = 0

                    For EK As Integer = 0 To EKANZ.Rows.Count - 1

                        ' A grid row is skipped only when SNR, BEZ, ME_, KA_ and EIN are all
                        ' empty. Other cells such as KOF or STD are not checked.
                        If iBSStr(EKANZ.Rows(EK).Cells("SNR").Value) = "" And iBSStr(EKANZ.Rows(EK).Cells("BEZ").Value) = "" And iBSStr(EKANZ.Rows(EK).Cells("ME_").Value) = "" And iBSStr(EKANZ.Rows(EK).Cells("KA_").Value) = "" And iBSStr(EKANZ.Rows(EK).Cells("EIN").Value) = "" Then
                            Continue For
                        End If

                        drNEU = LLDRUCK.Tables("DATEN").NewRow
                        drNEU("Verbindung") = "Daten"
                        drNEU("Gruppe") = "200"
                        drNEU("EKT_Stamm") = iBSStr(EKANZ.Rows(EK).Cells("SNR").Value).Trim
                        drNEU("EKT_Bezeichnung") = iBSStr(EKANZ.Rows(EK).Cells("BEZ").Value).Trim
                        drNEU("EKT_ME") = iBSStr(EKANZ.Rows(EK).Cells("ME_").Value).Trim
                        Try
                            ' The cost type "Gerät" is printed as is, with no lookup and no rate
                            ' text.
                            If iBSStr(EKANZ.Rows(EK).Cells("KA_").Value).Trim = "Gerät" Then
                                drNEU("EKT_Kostenart") = iBSStr(EKANZ.Rows(EK).Cells("KA_").Value).Trim
                                drNEU("EKT_Ansatz") = ""
                            Else
                                ' After this lookup, only the first row of dtKASKOA is used. Its
                                ' KBEZ becomes the printed name, and ART "S" marks the rate as
                                ' hours ("h"); any other ART marks it as an amount ("€").
                                L_LESE_KASKOA(iBSStr(EKANZ.Rows(EK).Cells("KA_").Value).Trim)
                                drNEU("EKT_Kostenart") = iBSStr(EKANZ.Rows(EK).Cells("KA_").Value).Trim & "-" & iBSStr(dtKASKOA.Rows(0)("KBEZ")).Trim
                                If iBSStr(dtKASKOA.Rows(0)("ART")).Trim = "S" Then
                                    drNEU("EKT_Ansatz") = iBSStr(EKANZ.Rows(EK).Cells("EIN").Value).Trim & " h"
                                Else
                                    drNEU("EKT_Ansatz") = iBSStr(EKANZ.Rows(EK).Cells("EIN").Value).Trim & " €"
                                End If
                            End If
                        Catch ex As Exception
                            ' If the lookup or reading its first row fails, for example because
                            ' nothing was found, only the raw code is printed and EKT_Ansatz stays
                            ' unset.
                            drNEU("EKT_Kostenart") = iBSStr(EKANZ.Rows(EK).Cells("KA_").Value).Trim
                        Finally

                        End Try
                        drNEU("EKT_KoFa") = iBSStr(EKANZ.Rows(EK).Cells("KOF").Value).Trim
                        drNEU("EKT_Zuschlag") = iBSStr(EKANZ.Rows(EK).Cells("BFA").Value).Trim
                        drNEU("EKT_Faktor") = iBSStr(EKANZ.Rows(EK).Cells("RAF").Value).Trim
                        drNEU("EKT_Leistung") = iBSStr(EKANZ.Rows(EK).Cells("RAL").Value).Trim
                        ' The formatting follows the current culture. Under a comma-decimal
                        ' culture, 1234.5 becomes "1.234,5000" and zero becomes "0,0000", which is
                        ' then blanked. Under other cultures the zero text differs and would not
                        ' be blanked.
                        drNEU("EKT_STD") = iBSDec(EKANZ.Rows(EK).Cells("STD").Value).ToString("###,###,##0.0000")
                        If drNEU("EKT_STD") = "0,0000" Then
                            drNEU("EKT_STD") = ""
                        End If
                        drNEU("EKT_EP") = iBSDec(EKANZ.Rows(EK).Cells("EP_").Value).ToString("###,###,##0.00")
                        If drNEU("EKT_EP") = "0,00" Then
                            drNEU("EKT_EP") = ""
                        End If
                        LLDRUCK.Tables("DATEN").Rows.Add(drNEU)

                        ' The totals are added up from the formatted text just stored in the row,
                        ' which may have been blanked, not from the raw grid values.
                        ET_STD = ET_STD + iBSDec(drNEU("EKT_STD"))
                        ET_EP = ET_EP + iBSDec(drNEU("EKT_EP"))

                    Next EK

                End If

                ' The sum row is added when either box is checked. If only CB_MRA is checked, the
                ' totals were never accumulated for this part and still hold their starting zero.
                If CB_EKT.Checked = True Or CB_MRA.Checked = True Then

                    drNEU = LLDRUCK.Tables("DATEN").NewRow
                    drNEU("Verbindung") = "Daten"
                    drNEU("Gruppe") = "210"
                    ' Zero totals are blanked the same way as the single lines, so an empty sum
                    ' prints nothing.
                    drNEU("EKT_STD") = ET_STD.ToString("###,###,##0.0000")
                    If drNEU("EKT_STD") = "0,0000" Then
                        drNEU("EKT_STD") = ""
                    End If
                    drNEU("EKT_EP") = ET_EP.ToString("###,###,##0.00")
                    If drNEU("EKT_EP") = "0,00" Then
                        drNEU("EKT_EP") = ""
                    End If
                    LLDRUCK.Tables("DATEN").Rows.Add(drNEU)

                End If

            Next INGRI

            L_PB_ANZ("AUS", 0)

        Catch ex As Exception
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            ' Any failure while fetching or building rows is reported and ends the method before
            ' output, leaving PANEL_VOR hidden.
            Exit Sub
        Finally
            daCMD1.Dispose()
        End Try

        PANEL_VOR.Visible = True

        Dim PDFDatei As String = ""

        Try
            Dim EinmalDruck As LLAufruf.CLSAusgabeFormat
            EinmalDruck = LLAufruf.CLSAusgabeFormat.Standard
            ' PDF output takes precedence over preview, and preview over direct printing. The
            ' Standard value set just above is therefore always replaced.
            If CB_PDF.Checked = True Then
                EinmalDruck = LLAufruf.CLSAusgabeFormat.PDFDirekt
            ElseIf CB_VOR.Checked = True Then
                EinmalDruck = LLAufruf.CLSAusgabeFormat.Vorschau
            Else
                EinmalDruck = LLAufruf.CLSAusgabeFormat.Drucker
            End If

            ' This local variable hides the DruckVorlage field. The field, reached through Me,
            ' keeps the bare template name, while the local holds the full .LST path.
            Dim DruckVorlage As String

            GLDLLVar.PfadLLVorlagen = BAR_Global.DRUCKVORLAGEN

            DruckVorlage = BAR_Global.DRUCKVORLAGEN & "\" & Me.DruckVorlage & ".LST"

            ' The PDF name includes the user name, so each user overwrites only their own file in
            ' the temp directory.
            PDFDatei = BAR_Global.TMPDIR & "TL030_" & AppVar.BENUTZER & ".PDF"

            If File.Exists(PDFDatei) = True Then
                ' If the old PDF cannot be deleted, the file is taken to be held by a viewer. Only
                ' windowed processes are checked, namely acrord32 or a process whose name appears
                ' in either configured viewer setting.
                Try
                    File.Delete(PDFDatei)
                Catch ex As Exception
                    Dim ProcessListe() As System.Diagnostics.Process
                    ProcessListe = System.Diagnostics.Process.GetProcesses
                    For Each Prozess As System.Diagnostics.Process In ProcessListe
                        If Prozess.MainWindowHandle <> IntPtr.Zero Then
                            If Prozess.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or BAR_Global.PDFVIEWER.ToLower.IndexOf(Prozess.ProcessName.ToLower) >= 0 Or BAR_Global.PDFVIEWER_USER.ToLower.IndexOf(Prozess.ProcessName.ToLower) >= 0 Then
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
                                ' DollarStatus 1 is read as the first button, "OK, Anzeige
                                ' beenden". Only the first matching process is killed, followed by
                                ' a 500 ms wait before the delete is retried. Any other answer
                                ' abandons the output.
                                If DollarStatus = 1 Then
                                    Prozess.Kill()
                                    Threading.Thread.Sleep(500)
                                    Exit For
                                Else
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                End Try
                ' The second delete attempt decides the outcome. If it still fails, the run stops
                ' with an error box and no report is produced.
                Try
                    File.Delete(PDFDatei)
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


            Cursor.Current = Cursors.WaitCursor
            ' DruckenAktiv is cleared before handing over to the report engine, because the row
            ' loop is finished.
            DruckenAktiv = False
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' Opening the designer returns at once, so the summary box and the protocol file are
            ' skipped on that path.
            If LLDesignerAufrufen = True Then
                L_LLDESIGNER("", DruckVorlage)
                Exit Sub
            Else
                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Me.Refresh()


                Dim neuListLabel As New LLAufruf
                ' LLAufruf.Starten receives the DataSet with KOPF as master table, a List project
                ' and the chosen output format. A False result is reported with the target PDF
                ' path.
                If neuListLabel.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, DruckVorlage, LLDRUCK,
                "KOPF",
                combit.Reporting.LlProject.List,
                combit.Reporting.LlAutoMasterMode.AsFields,
                EinmalDruck,
                PDFDatei) = False Then

                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                    PutItemID(ASKText, "T2", PDFDatei)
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
                    If CB_PDF.Checked = True And WORD_Aufruf = True Then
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
                        ' With "Nein" on the first button and "Ja" on the second, the value 2
                        ' means the user wants the PDF opened in Word.
                        If DollarStatus = 2 Then
                            Try
                                ' The path is quoted for names with spaces, and ".pdf" is appended
                                ' if the name does not contain it.
                                If PDFDatei.ToLower.IndexOf(".pdf") >= 0 Then
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDFDatei & Chr(34))
                                Else
                                    System.Diagnostics.Process.Start("WINWORD.EXE", Chr(34) & PDFDatei & ".pdf" & Chr(34))
                                End If

                            Catch ex As Exception
                                Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
                            End Try
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            Dim neu As New Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
        End Try

        ' The summary counts every fetched KASTL row as printed. It runs even after a failed
        ' report start, but not after an early Exit Sub.
        If AnzahlHinweise = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & dtDRUCK.Rows.Count & "' Teilleistungen gedruckt.")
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
            PutItemID(ASKText, "T0", "Es wurden '" & dtDRUCK.Rows.Count & "' Teilleistungen gedruckt.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Bei '" & AnzahlHinweise & "' Teilleistung(en) wurden Fehler und/oder Hinweise protokolliert!")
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

            Dim Pfad As String
            ' The protocol file goes to a fixed per-user path in the temp directory.
            ' File.CreateText overwrites any earlier protocol.
            Pfad = BAR_Global.TMPDIR & "\030_" & AppVar.BENUTZER & ".txt"

            Dim sw As StreamWriter = File.CreateText(Pfad)

            ' A header line with the current time and user name comes first, followed by one line
            ' per protocol entry.
            sw.Write("Druckprotokoll: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)

            For Each row As DataRow In dtPROTO.Rows
                sw.Write(row("TEXT") & vbNewLine)
            Next

            ' The writer is closed before Notepad starts, so the text is flushed to disk before it
            ' is shown.
            sw.Close()
            System.Diagnostics.Process.Start("notepad.exe", Pfad)

        End If

        ' The status text is cleared only on the normal end of the method. Early exits leave their
        ' last status message visible.
        iBS_SetStatusText("")
        Me.Refresh()
    End Sub

End Class
