' Builds a List & Label print data set for a cost list, with header data for one project and one
' row per printed cost group, optionally followed by its detail rows, and then prints it, previews
' it, writes a PDF or opens the List & Label designer. L_AUSGABE reads the grid state, the
' checkboxes and the dropdowns on the form, and fills LLDRUCK from the form-level tables dtKABPRO
' and DruckDS plus an ODBC lookup in GLADRES. It then picks an output file and passes the data set
' to LLAufruf.Starten. When the designer flag is set, it hands LLDRUCK to L_LLDESIGNER instead, so
' LLDRUCK must be filled before that call.
Imports CYLARIA.ENTW.iBS
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid
Imports combit.Reporting
Imports GL

Partial Friend Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Builds LLDRUCK from scratch on every call and then sends it to the chosen output. Errors
    ''' while building the data are reported through Fehlermeldung and end the run before any output
    ''' is started.
    ''' </summary>
    Private Sub L_AUSGABE()
        'Ausgabe wird geöffnet oder geschlossen
        If CB_ZUS.Checked = False Then
            ' The grid display follows CB_ZUS: unchecked expands every row and shows detail rows,
            ' checked collapses them. EKTAnzeige and the toolbar button are kept in step with that
            ' state.
            Me.EKANZ.Rows.ExpandAll(True)
            Me.EKTAnzeige = True
            Me.tsb_EXPAND.CheckState = CheckState.Checked
        Else
            Me.EKANZ.Rows.CollapseAll(True)
            Me.EKTAnzeige = False
            Me.tsb_EXPAND.CheckState = CheckState.Unchecked
        End If

        'Druckvorlage
        Try
            ' The template name is the dropdown text. It names the data set and, further down, the
            ' .LST file inside DRUCKVORLAGEN.
            Me.DruckVorlage = DD_DV.Text
        Catch ex As Exception
            Me.DruckVorlage = DD_DV.Text
        End Try

        '-------------------------------------------------------------------------------
        'DATAPOINTDEFINITION
        Try

            'Deklarationen Datapoint
            Dim dtKOPF As DataTable

            'Datapoint
            Me.LLDRUCK = New System.Data.DataSet(Me.DruckVorlage & ".Druck")
            ' These extended properties record the template, the project type "List", the master
            ' mode "AsVariables" and the data member "KOPF", matching the values later passed to
            ' Starten and set in the designer.
            Me.LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", Me.DruckVorlage)
            Me.LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            Me.LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            Me.LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            'DatapointTable KOPF
            dtKOPF = New DataTable("KOPF")
            ' KOPF holds a single row. Bezeichnung and Firma are never filled and stay DBNull.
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
            dtKOPF.Columns.Add("AG Name 1", GetType(String))


            ' The table is added to the data set first so that NewRow below can be called through
            ' LLDRUCK.Tables("KOPF").
            Me.LLDRUCK.Tables.Add(dtKOPF)

            'DatapointRowKOPF
            Dim lr_KOPF As DataRow

            ' Every project field is read from dtKABPRO.Rows(0), so dtKABPRO must hold at least
            ' one row. If it is empty, the index error goes to the outer Catch and the run ends
            ' with an error message.
            lr_KOPF = Me.LLDRUCK.Tables("KOPF").NewRow
            lr_KOPF("Verbindung") = "Daten"
            lr_KOPF("Firma_Bezeichnung") = GLDLLVar.Firmenname
            ' The print date is always today's date as day.month.year text, independent of the
            ' culture.
            lr_KOPF("Datum") = System.DateTime.Today.ToString("dd.MM.yyyy")
            lr_KOPF("Verteiler_Drucker") = Me.DD_DRU.Text
            lr_KOPF("Projektnummer") = iBSStr(PROJEKT_NR).Trim
            lr_KOPF("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            ' Combines the project number and the first short name, e.g. "1234" and "Hall A" give
            ' "1234 - Hall A".
            lr_KOPF("Projektnummer - Kubez1") = iBSStr(PROJEKT_NR).Trim + " - " + iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            lr_KOPF("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            lr_KOPF("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

            Using cmd As New Odbc.OdbcCommand

                Try

                    ' The command is new, so clearing the parameters only keeps the single
                    ' positional ? placeholder matched to exactly one parameter.
                    cmd.Parameters.Clear()

                    cmd.Connection = cnnPGMDBIBS
                    cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    ' The client address is looked up by the project's BAUHERR1 ident, read as an
                    ' integer through iBSInt.
                    cmd.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0)("BAUHERR1"))
                    cmd.CommandType = CommandType.Text

                    ' daGLADRES and dtGLADRES are form-level fields. The adapter gets this
                    ' command, and the table is replaced on every run, so stale address rows never
                    ' remain.
                    daGLADRES.SelectCommand = cmd
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)

                    ' If no address exists, the print shows a notice with the ident instead of a
                    ' name rather than failing.
                    If dtGLADRES.Rows.Count = 0 Then
                        lr_KOPF("AG Name 1") = "Identnummer: " & iBSInt(dtKABPRO.Rows(0)("BAUHERR1")) & " nicht vorhanden!"
                    Else
                        lr_KOPF("AG Name 1") = iBSStr(dtGLADRES.Rows(0)("NAME1")).Trim
                    End If

                Catch ex As Exception
                    ' Leaving here disposes the command through Using, and the KOPF row is never
                    ' added, so nothing is printed.
                    Dim ff As New Fehlermeldung(New StackTrace, ex)
                    Exit Sub
                End Try

            End Using

            ' The header row is added only after the address lookup, so it is complete when it
            ' enters the table.
            Me.LLDRUCK.Tables("KOPF").Rows.Add(lr_KOPF)

            'DatapointTable DATEN
            Dim dtDATEN As DataTable = New DataTable("DATEN")

            ' DATEN mixes three kinds of rows told apart by Gruppe: 100 for a cost group, 200 for
            ' its detail lines and 300 for the closing total. Every column is text, so prices and
            ' quantities arrive already formatted or as placeholders.
            dtDATEN.Columns.Add("Verbindung", GetType(String))
            dtDATEN.Columns.Add("Gruppe", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_Kostenart", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_Stammnummer", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_Bezeichnung", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_Bezeichnung_40", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_Vorkommen", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_Gesamtmenge", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_ME", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_EP", GetType(String))
            dtDATEN.Columns.Add("Obergruppe_GP", GetType(String))
            dtDATEN.Columns.Add("Untergruppe_OZ", GetType(String))
            dtDATEN.Columns.Add("Untergruppe_LV_Menge", GetType(String))
            dtDATEN.Columns.Add("Untergruppe_ME", GetType(String))
            dtDATEN.Columns.Add("Untergruppe_Bezeichnung", GetType(String))
            dtDATEN.Columns.Add("Untergruppe_Bezeichnung_40", GetType(String))
            dtDATEN.Columns.Add("Untergruppe_Faktor", GetType(String))
            dtDATEN.Columns.Add("Untergruppe_NEP", GetType(String))

            Me.LLDRUCK.Tables.Add(dtDATEN)

            'Region Load Data

            Dim dblSumme As Decimal = 0
            ' The sum uses Decimal, although the name suggests a double.
            Dim blnDruck As Boolean = True

            ' Each row of DruckDS "SUM" becomes one group row, unless its DRU flag is off or
            ' CB_STA is checked and the row has a blank stock number (SNR).
            For xSUM As Integer = 0 To DruckDS.Tables("SUM").Rows.Count - 1

                blnDruck = True

                If DruckDS.Tables("SUM").Rows(xSUM)("DRU") = False Then
                    blnDruck = False
                End If

                If CB_STA.Checked = True And iBSStr(DruckDS.Tables("SUM").Rows(xSUM)("SNR")).Trim = "" Then
                    blnDruck = False
                End If

                If blnDruck = True Then

                    'Neue Datenzeile erzeugen
                    Dim lr_DATEN As DataRow = LLDRUCK.Tables("DATEN").NewRow

                    lr_DATEN = LLDRUCK.Tables("DATEN").NewRow
                    lr_DATEN("Verbindung") = "Daten"
                    ' Gruppe "100" marks a cost-group row for the template.
                    lr_DATEN("Gruppe") = "100"

                    lr_DATEN("Obergruppe_Vorkommen") = DruckDS.Tables("SUM").Rows(xSUM)("VOK")
                    lr_DATEN("Obergruppe_Stammnummer") = DruckDS.Tables("SUM").Rows(xSUM)("SNR")
                    lr_DATEN("Obergruppe_Bezeichnung") = DruckDS.Tables("SUM").Rows(xSUM)("BEZ")

                    ' The 40-character variant is cut after trimming, e.g. a 55-character text
                    ' keeps its first 40 characters, and a shorter text stays whole.
                    If iBSStr(DruckDS.Tables("SUM").Rows(xSUM)("BEZ")).Trim.Length > 40 Then
                        lr_DATEN("Obergruppe_Bezeichnung_40") = iBSStr(DruckDS.Tables("SUM").Rows(xSUM)("BEZ")).Trim.Substring(0, 40)
                    Else
                        lr_DATEN("Obergruppe_Bezeichnung_40") = iBSStr(DruckDS.Tables("SUM").Rows(xSUM)("BEZ")).Trim
                    End If

                    lr_DATEN("Obergruppe_Kostenart") = DruckDS.Tables("SUM").Rows(xSUM)("KA_")
                    lr_DATEN("Obergruppe_Gesamtmenge") = DruckDS.Tables("SUM").Rows(xSUM)("MEN")
                    lr_DATEN("Obergruppe_ME") = DruckDS.Tables("SUM").Rows(xSUM)("ME_")
                    lr_DATEN("Obergruppe_EP") = DruckDS.Tables("SUM").Rows(xSUM)("EKO")
                    lr_DATEN("Obergruppe_GP") = DruckDS.Tables("SUM").Rows(xSUM)("SKO")

                    ' With CB_OPR checked, unit and total prices are replaced by blank lines to be
                    ' filled in by hand, and the row adds nothing to the sum. Otherwise the group
                    ' total SKO is added to dblSumme.
                    If CB_OPR.Checked = True Then
                        lr_DATEN("Obergruppe_EP") = "__________"
                        lr_DATEN("Obergruppe_GP") = "__________"
                    Else
                        dblSumme = dblSumme + iBSDec(DruckDS.Tables("SUM").Rows(xSUM)("SKO"))
                    End If

                    ' The group row is added before its detail rows, so in DATEN each detail row
                    ' directly follows its group.
                    LLDRUCK.Tables("DATEN").Rows.Add(lr_DATEN)

                    If CB_ZUS.Checked = False Then

                        ' For every group, all "EKT" rows are scanned, and a row counts as a
                        ' detail only if both its SNR and BEZ equal the group's values. The cost
                        ' grows with the number of groups times the number of detail rows.
                        For xEKT As Integer = 0 To DruckDS.Tables("EKT").Rows.Count - 1

                            If DruckDS.Tables("SUM").Rows(xSUM)("SNR") = DruckDS.Tables("EKT").Rows(xEKT)("SNR") Then
                                If DruckDS.Tables("SUM").Rows(xSUM)("BEZ") = DruckDS.Tables("EKT").Rows(xEKT)("BEZ") Then

                                    'Neue Datenzeile erzeugen
                                    lr_DATEN = LLDRUCK.Tables("DATEN").NewRow

                                    lr_DATEN("Verbindung") = "Daten"
                                    ' Gruppe "200" marks a detail line under the preceding group
                                    ' row.
                                    lr_DATEN("Gruppe") = "200"

                                    'Detail
                                    lr_DATEN("Untergruppe_OZ") = DruckDS.Tables("EKT").Rows(xEKT)("DOZ")
                                    lr_DATEN("Untergruppe_LV_Menge") = DruckDS.Tables("EKT").Rows(xEKT)("LVM")
                                    lr_DATEN("Untergruppe_ME") = DruckDS.Tables("EKT").Rows(xEKT)("ME_")
                                    lr_DATEN("Untergruppe_Bezeichnung") = DruckDS.Tables("EKT").Rows(xEKT)("KTX")

                                    If iBSStr(DruckDS.Tables("EKT").Rows(xEKT)("KTX")).Trim.Length > 40 Then
                                        ' Same 40-character cut as for the group text, applied to
                                        ' the detail text KTX.
                                        lr_DATEN("Untergruppe_Bezeichnung_40") = iBSStr(DruckDS.Tables("EKT").Rows(xEKT)("KTX")).Trim.Substring(0, 40)
                                    Else
                                        lr_DATEN("Untergruppe_Bezeichnung_40") = iBSStr(DruckDS.Tables("EKT").Rows(xEKT)("KTX")).Trim
                                    End If

                                    lr_DATEN("Untergruppe_Faktor") = DruckDS.Tables("EKT").Rows(xEKT)("FAK")
                                    lr_DATEN("Untergruppe_NEP") = DruckDS.Tables("EKT").Rows(xEKT)("NEP")

                                    'Datenzeile einfügen
                                    LLDRUCK.Tables("DATEN").Rows.Add(lr_DATEN)

                                End If
                            End If

                        Next

                    End If

                End If

            Next

            ' One closing row with Gruppe "300" is always added. It holds a blank line in the
            ' price column when CB_OPR is checked, and otherwise the formatted sum of the printed
            ' groups.
            If CB_OPR.Checked = True Then
                Dim l_Row As DataRow = LLDRUCK.Tables("DATEN").NewRow
                l_Row("Verbindung") = "Daten"
                l_Row("Gruppe") = "300"
                l_Row("Obergruppe_GP") = "_______________"
                LLDRUCK.Tables("DATEN").Rows.Add(l_Row)
            Else
                Dim l_Row As DataRow = LLDRUCK.Tables("DATEN").NewRow
                l_Row("Verbindung") = "Daten"
                l_Row("Gruppe") = "300"
                ' The format uses the current culture's separators and always two decimals, e.g.
                ' 1234.5 becomes 1,234.50, or 1.234,50 under German settings.
                l_Row("Obergruppe_GP") = dblSumme.ToString("###,###,##0.00")
                LLDRUCK.Tables("DATEN").Rows.Add(l_Row)
            End If

            '-------------------------------------------------------------------------------
            'DATAPOINTRELATIONSHIPS

            'Datapoint - Relationship
            Dim drV0 As DataRelation
            ' All DATEN rows and the one KOPF row carry "Daten" in Verbindung, so the relation
            ' attaches every data row to the single header. With the default constraints, Add
            ' would throw if a DATEN row had a value missing from KOPF.
            drV0 = New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtDATEN.Columns("Verbindung"))
            Me.LLDRUCK.Relations.Add(drV0)

            'End Region

        Catch ex As Exception
            ' The error is reported and the run ends without output.
            Dim ff As New Fehlermeldung(New StackTrace, ex)
            Exit Sub
        End Try

        '-------------------------------------------------------------------------------
        'DRUCKEN, EMAIL usw.

        Dim _vErgebnisdatei As String = ""

        Try

            'Ausgabeformat ermitteln
            Dim ausgabeform As LLAufruf.CLSAusgabeFormat
            ' PDF takes precedence over preview, and preview over the default printer, when more
            ' than one checkbox is set.
            If Me.CB_PDF.Checked = True Then
                ausgabeform = LLAufruf.CLSAusgabeFormat.PDF
            ElseIf Me.CB_VOR.Checked = True Then
                ausgabeform = LLAufruf.CLSAusgabeFormat.Vorschau
            Else
                ausgabeform = LLAufruf.CLSAusgabeFormat.StandardDrucker
            End If

            GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            ' The template file is expected at DRUCKVORLAGEN\<template name>.LST, and the same
            ' path is used for the designer.
            Dim strVorlage As String = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"


            'Speicherort festlegen
            If Me.BAUAKTE_PROJEKT = "" Or Me.CB_BA.Checked = False Then
                _vErgebnisdatei = TMPDIR & "KABPA220_" & Me.AppVar.BENUTZER & ".PDF"
                '---------------------------------------------------------------------------------------------------------------------------------------
                If IO.File.Exists(_vErgebnisdatei) = True Then
                    Try
                        IO.File.Delete(_vErgebnisdatei)
                    Catch ex As Exception
                        ' Only processes with a main window are checked. A process matches if its
                        ' name contains "acrord32" or if its name appears inside PDFVIEWER or
                        ' PDFVIEWER_USER.
                        Dim ar_Prozesse() As Process = Process.GetProcesses()
                        For Each prozess As Process In ar_Prozesse
                            If prozess.MainWindowHandle <> IntPtr.Zero Then
                                If prozess.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or PDFVIEWER.ToLower.IndexOf(prozess.ProcessName.ToLower) >= 0 Or PDFVIEWER_USER.ToLower.IndexOf(prozess.ProcessName.ToLower) >= 0 Then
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
                                    ' A status of 1 from the dialog leads to ending the viewer
                                    ' process. Any other answer leaves the method, skipping the
                                    ' panel hide and the CB_OPR reset at the end.
                                    If DollarStatus = 1 Then
                                        prozess.Kill()
                                        ' The short pause gives the ended process time to release
                                        ' the file before the second delete attempt.
                                        Call Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                    End Try
                    Try
                        ' This delete runs whether or not the first one succeeded, and deleting a
                        ' file that is already gone does not throw. If the file is still locked,
                        ' the user is told and the run ends.
                        IO.File.Delete(_vErgebnisdatei)
                    Catch e1 As Exception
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
                '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------
            Else
                Dim lMonat As Integer = 0
                ' Each date part is padded to two digits by putting "0" in front of one-digit
                ' values, e.g. month 7 becomes "07". The integer-to-string conversions rely on
                ' implicit conversion.
                Dim MONAT As String = System.DateTime.Now.Month
                lMonat = MONAT.Length
                If lMonat = 1 Then MONAT = 0 & MONAT
                Dim TAG As String = System.DateTime.Now.Day
                lMonat = TAG.Length
                If lMonat = 1 Then TAG = 0 & TAG
                Dim STUNDE As String = System.DateTime.Now.Hour
                lMonat = STUNDE.Length
                If lMonat = 1 Then STUNDE = 0 & STUNDE
                Dim MINUTE As String = System.DateTime.Now.Minute
                lMonat = MINUTE.Length
                If lMonat = 1 Then MINUTE = 0 & MINUTE
                Dim SEKUNDE As String = System.DateTime.Now.Second
                lMonat = SEKUNDE.Length
                If lMonat = 1 Then SEKUNDE = 0 & SEKUNDE


                Dim DATUM_ZEIT As String = System.DateTime.Now.Year & "_" & MONAT & "_" & TAG & "__" & STUNDE & "_" & MINUTE & "_" & SEKUNDE
                ' Gives a timestamped name such as <year>_07_05__09_03_08_Zuschlagsfaktoren_[user]
                ' inside the project file folder, so earlier outputs are never overwritten.
                _vErgebnisdatei = Me.BAUAKTE_PROJEKT & "\" & DATUM_ZEIT & "_Zuschlagsfaktoren_" & "[" & Me.AppVar.BENUTZER & "]"
                If IO.Directory.Exists(Me.BAUAKTE_PROJEKT) = False Then
                    ' The project file folder is created when missing, so the print call can write
                    ' into it.
                    IO.Directory.CreateDirectory(Me.BAUAKTE_PROJEKT)
                End If
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' In designer mode the built data set is opened in the designer and nothing is
            ' printed. The method returns before the panel is hidden.
            If Me.LLDesignerAufrufen = True Then
                L_LLDESIGNER("", strVorlage)
                Exit Sub
            End If

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            '------------------------------------------------------------------------------------
            Dim objLLAufruf As New LLAufruf

            ' Starten receives the license, the user, the template path, the data set with KOPF as
            ' data member, the list project type, variables master mode, the output format and the
            ' target file. A False result only shows a message that includes the target path.
            If objLLAufruf.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, strVorlage, Me.LLDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsVariables, ausgabeform, _vErgebnisdatei) = False Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                PutItemID(ASKText, "T2", _vErgebnisdatei)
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

            '------------------------------------------------------------------------------------

        Catch ex As Exception
            ' Errors during output are reported, and the method still continues so that the print
            ' panel is hidden.
            Dim ff As New Fehlermeldung(New StackTrace, ex)
        End Try

        ' The panel is hidden after a print attempt, whether it succeeded or failed, but not after
        ' the early exits above.
        Me.PANEL_DRUCK.Hide()

        ' A blank-price print is a one-off: the checkbox is reset and L_EK_LIST is called
        ' afterwards.
        If Me.CB_OPR.Checked = True Then
            Me.CB_OPR.Checked = False
            L_EK_LIST()
        End If

    End Sub

    ''' <summary>
    ''' Opens the List &amp; Label designer on the given template, with LLDRUCK as the data source,
    ''' so fields from KOPF and DATEN are available while editing.
    ''' </summary>
    Private Sub L_LLDESIGNER(ByVal ue_WOHER As String, ByVal _vorlage As String)

        '---------------------------------------------------------------------------------
        'LLDESIGNER STARTEN

        Dim lstD As ListLabel = Nothing

        Try

            Try

                lstD = New ListLabel()
                lstD.LicensingInfo = GLDLLVar.LL_LicensingInfo

            Catch ex As Exception
                ' If the component cannot be created or licensed, the error is reported and the
                ' method leaves. The Finally block still disposes an instance that was already
                ' created.
                Dim ff As New Fehlermeldung(New StackTrace, ex)
                Exit Sub
            End Try

            lstD.CompressStorage = True
            lstD.DataSource = LLDRUCK
            lstD.DataMember = "KOPF"

            ' These settings match the project type and master mode used for printing, so a
            ' template edited here fits the print call in L_AUSGABE.
            lstD.AutoMasterMode = LlAutoMasterMode.AsVariables '15.06.2017
            lstD.AutoDialogTitle = "Vorlagen-Name: KABPA220..."
            lstD.AutoProjectType = LlProject.List
            lstD.AutoProjectFile = _vorlage
            ' The file selection dialog is turned off, so the designer opens the given template
            ' file directly.
            lstD.AutoShowSelectFile = False

            lstD.Design()

        Catch ex As Exception
            ' Designer errors are shown to the user with the exception text instead of going
            ' through Fehlermeldung.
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
            ' The instance is disposed on every path, after the designer is closed or after an
            ' error.
            If lstD IsNot Nothing Then lstD.Dispose()
        End Try

    End Sub

End Class
