' Builds the data for two reports of this form, one for the exemptions tab (FSDRUCKEN) and one for
' the other certificates tab (SBDRUCKEN), and hands it to the combit.Reporting engine or to an
' Excel export. InitDrucken fixes the timestamp that every header row uses. Mache_LLdsDRUCK then
' creates the LLdsDRUCK DataSet and its schema for the active tab. Drucken_FS or Drucken_SB fills
' it from ODBC queries over cnnPGMDBIBS, and EndeDrucken stores the print file and opens the
' designer, preview, PDF or Excel output. The fill methods look tables up by name, so they need
' the schema built for the same tab first.
Imports System.IO

Imports Newtonsoft.Json

Imports combit.Reporting

Imports Infragistics.Documents.Excel

Imports CYLARIA.ENTW.iBS

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class GLSUBVERW
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Print-management helper that EndeDrucken uses to store the filled LLdsDRUCK as a print file
    ''' before the report is shown.
    ''' </summary>
    Private iBSDruck As telleRioDruck


    '''#########################################################################################################################################
    '''#########################################################################################################################################
    ''' <summary>
    '''   druckt die Freistellungen
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    '''#########################################################################################################################################
    '''#########################################################################################################################################
    Private Sub Drucken_FS()

        ' The command and adapter are replaced for every account inside the loop, so the Finally
        ' block disposes only the last instances still held.
        Dim OdbcCmd As Odbc.OdbcCommand = Nothing, OdbcDA As Odbc.OdbcDataAdapter = Nothing
        Dim FIPERSDT As New DataTable, GLFREISTELLUNGDT As New DataTable

        Dim FIPERSDR As DataRow = Nothing, GLFREISTELLUNGDR As DataRow = Nothing
        Dim ersteNr As Long = -1

        Try
            'KOPF
            FIPERSDR = LLdsDRUCK.Tables("KOPF").NewRow
            FIPERSDR.Item("Bezeichnung") = "Auswertung Freistellung"
            FIPERSDR.Item("DatumZeit") = AktDatumZeit
            FIPERSDR.Item("Verbindung") = 0
            FIPERSDR.Item("Firma") = GLDLLVar.Firma
            FIPERSDR.Item("Firma_Bezeichnung") = GLDLLVar.Firmenname
            ' The timestamp is also stored as preformatted text, day.month.four-digit year and
            ' 24-hour hours:minutes, so the template needs no date formatting of its own.
            FIPERSDR.Item("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
            FIPERSDR.Item("Uhrzeit") = AktDatumZeit.ToString("HH:mm")
            FIPERSDR.Item("Benutzer_kurz") = GLDLLVar.Benutzer
            FIPERSDR.Item("Benutzer") = GLDLLVar.Benutzername
            FIPERSDR.Item("Anwendungs_Name") = My.Application.Info.ProductName
            FIPERSDR.Item("Anwendungs_Release") = My.Application.Info.Version.ToString
            FIPERSDR.Item("Anwendungs_Copyright") = My.Application.Info.Copyright
            FIPERSDR.Item("Programm_Name") = "GLSUBVERW"
            ' The schema names this column "Formular"; DataTable column lookup falls back to a
            ' case-insensitive match, so "FORMULAR" still resolves to it.
            FIPERSDR.Item("FORMULAR") = LL_LSTName
            LLdsDRUCK.Tables("KOPF").Rows.Add(FIPERSDR)

            OdbcCmd = New Odbc.OdbcCommand
            With OdbcCmd
                .Connection = cnnPGMDBIBS
                ' A timeout of 0 lets the account query run without a time limit; the per-address
                ' query in the loop keeps the default timeout.
                .CommandTimeout = 0
                ' Because the WHERE clause tests FIPERW.KZ_FREISTELLUNG = 'J', accounts with no
                ' FIPERW row drop out even though the join is a LEFT JOIN; only the address join
                ' stays optional.
                .CommandText = "SELECT RTRIM(FIPERS.KTOA) AS KTOA, FIPERS.KTO," & _
                                      " FIPERS.IDENT_ADRESSE," & _
                                      " FIPERW.KZ_FREISTELLUNG," & _
                                      " RTRIM(GLADRES.NAME1) AS GLADRES_NAME1," & _
                                      " RTRIM(GLADRES.NAME2) AS GLADRES_NAME2," & _
                                      " RTRIM(GLADRES.STR) AS GLADRES_STR," & _
                                      " RTRIM(GLADRES.PLZ_STR) AS GLADRES_PLZ_STR," & _
                                      " RTRIM(GLADRES.ORT) AS GLADRES_ORT" & _
                                         " FROM FIPERS LEFT JOIN FIPERW ON FIPERW.FIRMA = FIPERS.FIRMA AND" & _
                                                                        " FIPERW.KTOA = FIPERS.KTOA AND" & _
                                                                        " FIPERW.KTO = FIPERS.KTO" & _
                                                      " LEFT JOIN GLADRES ON GLADRES.IDENT = FIPERS.IDENT_ADRESSE" & _
                                        " WHERE FIPERS.FIRMA = ? " & _
                                          "  AND FIPERW.KZ_FREISTELLUNG = 'J'" & _
                                        " ORDER BY FIPERS.KTO ASC, FIPERS.KTOA ASC"
                .CommandType = CommandType.Text

                ' ODBC binds the ? placeholders by position, so the parameter name is not matched
                ' and only the order of Add calls counts.
                .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GLDLLVar.Firma
            End With
            OdbcDA = New Odbc.OdbcDataAdapter(OdbcCmd)
            OdbcDA.Fill(FIPERSDT)

            ' FIPERSDR, which held the header row, is reused as the loop variable; the header row
            ' was already added to KOPF, so nothing is lost.
            For Each FIPERSDR In FIPERSDT.Rows
                GLFREISTELLUNGDR = LLdsDRUCK.Tables("Freistellung").NewRow
                GLFREISTELLUNGDR.Item("Verbindung") = 0
                GLFREISTELLUNGDR.Item("Kontenart") = iBSStr(FIPERSDR.Item("KTOA"))
                GLFREISTELLUNGDR.Item("Konto") = iBSLng(FIPERSDR.Item("KTO"))
                GLFREISTELLUNGDR.Item("AdresseNummer") = iBSLng(FIPERSDR.Item("IDENT_ADRESSE"))
                GLFREISTELLUNGDR.Item("AdresseName1") = iBSStr(FIPERSDR.Item("GLADRES_NAME1"))
                GLFREISTELLUNGDR.Item("AdresseName2") = iBSStr(FIPERSDR.Item("GLADRES_NAME2"))
                GLFREISTELLUNGDR.Item("AdresseStrasse") = iBSStr(FIPERSDR.Item("GLADRES_STR"))
                GLFREISTELLUNGDR.Item("AdressePLZ") = iBSStr(FIPERSDR.Item("GLADRES_PLZ_STR"))
                GLFREISTELLUNGDR.Item("AdresseOrt") = iBSStr(FIPERSDR.Item("GLADRES_ORT"))

                ' Fill appends rows, so the table is emptied first; without this, Rows(0) would
                ' still hold the previous address's newest exemption.
                GLFREISTELLUNGDT.Rows.Clear()
                ' The first pass disposes the adapter of the account query, whose rows are already
                ' in FIPERSDT and are not re-read.
                OdbcDA.Dispose()
                OdbcCmd.Dispose()
                OdbcCmd = New Odbc.OdbcCommand
                With OdbcCmd
                    .Connection = cnnPGMDBIBS
                    ' Sorting by GUELTIG_VON descending puts the exemption that starts latest into
                    ' Rows(0), and only that row is printed; of two exemptions for one address,
                    ' the later-starting one wins.
                    .CommandText = "SELECT GLFREISTELLUNG.*," & _
                                          " RTRIM(FIFIAMT.FINANZAMT) AS FIFIAMT_FINANZAMT" & _
                                     " FROM GLFREISTELLUNG LEFT JOIN FIFIAMT ON FIFIAMT.NR = GLFREISTELLUNG.FIN_NR" & _
                                    " WHERE GLFREISTELLUNG.IDENT = ? " & _
                                      "  AND GLFREISTELLUNG.ART = 'J'" & _
                                    " ORDER BY GLFREISTELLUNG.GUELTIG_VON DESC"
                    .CommandType = CommandType.Text

                    ' The lookup key is the address ident and not the account, so two accounts
                    ' sharing an address print the same exemption data.
                    .Parameters.Add("IDENT", Odbc.OdbcType.Numeric).Value = iBSLng(FIPERSDR.Item("IDENT_ADRESSE"))
                End With
                OdbcDA = New Odbc.OdbcDataAdapter(OdbcCmd)
                OdbcDA.Fill(GLFREISTELLUNGDT)

                ' With no exemption found, the detail row is still added with account and address
                ' only, and its date and tax office columns stay DBNull.
                If GLFREISTELLUNGDT.Rows.Count > 0 Then
                    ' Dates are converted only when their text is non-empty, so a missing date
                    ' leaves the column null instead of holding a converted default.
                    If iBSStr(GLFREISTELLUNGDT.Rows(0).Item("GUELTIG_VON")) <> "" Then GLFREISTELLUNGDR.Item("gültig_von") = iBSDate(GLFREISTELLUNGDT.Rows(0).Item("GUELTIG_VON"))
                    If iBSStr(GLFREISTELLUNGDT.Rows(0).Item("GUELTIG_BIS")) <> "" Then GLFREISTELLUNGDR.Item("gültig_bis") = iBSDate(GLFREISTELLUNGDT.Rows(0).Item("GUELTIG_BIS"))
                    GLFREISTELLUNGDR.Item("FinanzamtNummer") = iBSInt(GLFREISTELLUNGDT.Rows(0).Item("FIN_NR"))
                    GLFREISTELLUNGDR.Item("FinanzamtName") = iBSStr(GLFREISTELLUNGDT.Rows(0).Item("FIFIAMT_FINANZAMT"))
                    GLFREISTELLUNGDR.Item("SteuerNummer") = iBSStr(GLFREISTELLUNGDT.Rows(0).Item("STEUER_NR"))
                    GLFREISTELLUNGDR.Item("SicherheitsNummer") = iBSStr(GLFREISTELLUNGDT.Rows(0).Item("SICHERHEITS_NR"))
                End If

                LLdsDRUCK.Tables("Freistellung").Rows.Add(GLFREISTELLUNGDR)
            Next
        Catch ex As Exception
            ' Errors are reported through Fehlermeldung with the stack trace and not rethrown;
            ' rows added before the failure remain in LLdsDRUCK and the method returns normally.
            Dim ST As New StackTrace

            Dim FM As New Fehlermeldung(ST, ex, False, "")
        Finally
            FIPERSDT.Dispose()
            GLFREISTELLUNGDT.Dispose()
            If OdbcDA IsNot Nothing Then OdbcDA.Dispose()
            If OdbcCmd IsNot Nothing Then OdbcCmd.Dispose()
        End Try

    End Sub


    '''#########################################################################################################################################
    '''#########################################################################################################################################
    ''' <summary>
    '''   druckt die sonstigen Bescheinigungen
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    '''#########################################################################################################################################
    '''#########################################################################################################################################
    Private Sub Drucken_SB()

        Dim OdbcCmd As Odbc.OdbcCommand = Nothing, OdbcDA As Odbc.OdbcDataAdapter = Nothing
        Dim GLBESCHEINIGUNGDT As New DataTable

        ' ersteNr holds the IDENT of the last certificate handled, which lets the LETZTER and ENDE
        ' modes keep only the first row per address.
        Dim KOPFDR As DataRow = Nothing, BESCHEINIGUNGDR As DataRow = Nothing
        Dim ersteNr As Long = -1

        Try
            'KOPF
            KOPFDR = LLdsDRUCK.Tables("KOPF").NewRow
            KOPFDR.Item("Bezeichnung") = "Auswertung Sonstige Bescheinigungen"
            KOPFDR.Item("DatumZeit") = AktDatumZeit
            KOPFDR.Item("Verbindung") = 0
            KOPFDR.Item("Firma") = GLDLLVar.Firma
            KOPFDR.Item("Firma_Bezeichnung") = GLDLLVar.Firmenname
            KOPFDR.Item("Datum") = AktDatumZeit.ToString("dd.MM.yyyy")
            KOPFDR.Item("Uhrzeit") = AktDatumZeit.ToString("HH:mm")
            KOPFDR.Item("Benutzer_kurz") = GLDLLVar.Benutzer
            KOPFDR.Item("Benutzer") = GLDLLVar.Benutzername
            KOPFDR.Item("Anwendungs_Name") = My.Application.Info.ProductName
            KOPFDR.Item("Anwendungs_Release") = My.Application.Info.Version.ToString
            KOPFDR.Item("Anwendungs_Copyright") = My.Application.Info.Copyright
            KOPFDR.Item("Programm_Name") = "GLSUBVERW"
            KOPFDR.Item("FORMULAR") = LL_LSTName
            ' Variante stores the option value the loop below branches on (ALLE, LETZTER, ENDE),
            ' and Variante_lang stores its display text for the report.
            KOPFDR.Item("Variante") = iBSStr(uosSBdruckenWie.Value)
            KOPFDR.Item("Variante_lang") = iBSStr(uosSBdruckenWie.Text)
            ' Only the ENDE mode stores the period; in the other modes Zeitraum_von and
            ' Zeitraum_bis stay DBNull.
            If iBSStr(uosSBdruckenWie.Value) = "ENDE" Then
                KOPFDR.Item("Zeitraum_von") = udteSBdruckenRZvon.DateTime
                KOPFDR.Item("Zeitraum_bis") = udteSBdruckenRZbis.DateTime
            End If
            LLdsDRUCK.Tables("KOPF").Rows.Add(KOPFDR)

            ' One query runs per certificate type whose XAW cell is checked in the grid; unchecked
            ' types add nothing.
            For Each SBArtGRR As UltraGridRow In ugSBdruckenSB_ART.Rows
                If iBSBool(SBArtGRR.Cells("XAW").Value) = True Then
                    OdbcCmd = New Odbc.OdbcCommand
                    With OdbcCmd
                        .Connection = cnnPGMDBIBS
                        ' The ORDER BY deliberately stops after IDENT so that the Select Case
                        ' below can append a second sort key; any other mode value leaves the
                        ' order at IDENT only.
                        .CommandText = "SELECT GLBESCHEINIGUNG.*," & _
                                              " RTRIM(GLADRES.NAME1) AS GLADRES_NAME1" & _
                                         " FROM GLBESCHEINIGUNG LEFT JOIN GLADRES ON GLADRES.IDENT = GLBESCHEINIGUNG.IDENT" & _
                                        " WHERE GLBESCHEINIGUNG.ART = ?" & _
                                    " ORDER BY GLBESCHEINIGUNG.IDENT ASC"
                        .CommandType = CommandType.Text

                        .Parameters.Add("ART", Odbc.OdbcType.VarChar).Value = iBSStr(SBArtGRR.Cells("ART").Value)
                    End With

                    ' ALLE lists each address's certificates oldest start first; LETZTER and ENDE
                    ' sort by GUELTIG_BIS descending, so the first row per IDENT is the one that
                    ' ends latest.
                    Select Case iBSStr(uosSBdruckenWie.Value)
                        Case "ALLE"
                            OdbcCmd.CommandText &= ", GLBESCHEINIGUNG.GUELTIG_VON ASC"
                        Case "LETZTER", "ENDE"
                            OdbcCmd.CommandText &= ", GLBESCHEINIGUNG.GUELTIG_BIS DESC"
                    End Select
                    OdbcDA = New Odbc.OdbcDataAdapter(OdbcCmd)
                    OdbcDA.Fill(GLBESCHEINIGUNGDT)

                    ' Reset for each type so the one-row-per-address filter does not carry over
                    ' from the previous type's last IDENT.
                    ersteNr = -1
                    For Each GLBESCHEINIGUNGDR As DataRow In GLBESCHEINIGUNGDT.Rows
                        If iBSStr(uosSBdruckenWie.Value) = "LETZTER" OrElse
                           iBSStr(uosSBdruckenWie.Value) = "ENDE" Then
                            ' Rows of one IDENT are adjacent because of the ORDER BY, so comparing
                            ' with the previous IDENT skips every row after the first for that
                            ' address.
                            If ersteNr = iBSLng(GLBESCHEINIGUNGDR.Item("IDENT")) Then
                                Continue For
                            Else
                                ersteNr = iBSLng(GLBESCHEINIGUNGDR.Item("IDENT"))
                                ' The period test applies only to the latest-ending certificate:
                                ' if it ends after the period while an older one ended inside it,
                                ' ersteNr is already set and the address is skipped entirely. Both
                                ' bounds are inclusive.
                                If iBSStr(uosSBdruckenWie.Value) = "ENDE" AndAlso
                                   (iBSDate(GLBESCHEINIGUNGDR.Item("GUELTIG_BIS")) < udteSBdruckenRZvon.DateTime OrElse
                                    iBSDate(GLBESCHEINIGUNGDR.Item("GUELTIG_BIS")) > udteSBdruckenRZbis.DateTime) Then
                                    Continue For
                                End If
                            End If
                        End If
                        BESCHEINIGUNGDR = LLdsDRUCK.Tables("Bescheinigung").NewRow
                        BESCHEINIGUNGDR.Item("Verbindung") = 0
                        BESCHEINIGUNGDR.Item("AdresseNummer") = iBSLng(GLBESCHEINIGUNGDR.Item("IDENT"))
                        BESCHEINIGUNGDR.Item("AdresseName1") = iBSStr(GLBESCHEINIGUNGDR.Item("GLADRES_NAME1"))
                        ' Type code and long text come from the grid row, not from the query, so
                        ' every row of this pass carries the selected type.
                        BESCHEINIGUNGDR.Item("Art_kurz") = iBSStr(SBArtGRR.Cells("ART").Value)
                        BESCHEINIGUNGDR.Item("Art_lang") = iBSStr(SBArtGRR.Cells("T_ART").Value)
                        If iBSStr(GLBESCHEINIGUNGDR.Item("GUELTIG_VON")) <> "" Then BESCHEINIGUNGDR.Item("gültig_von") = iBSDate(GLBESCHEINIGUNGDR.Item("GUELTIG_VON"))
                        If iBSStr(GLBESCHEINIGUNGDR.Item("GUELTIG_BIS")) <> "" Then BESCHEINIGUNGDR.Item("gültig_bis") = iBSDate(GLBESCHEINIGUNGDR.Item("GUELTIG_BIS"))
                        BESCHEINIGUNGDR.Item("Kurztext") = iBSStr(GLBESCHEINIGUNGDR.Item("KTEXT"))
                        If iBSStr(GLBESCHEINIGUNGDR.Item("DAT_WIEDERVORLAGE")) <> "" Then BESCHEINIGUNGDR.Item("Wiedervorlage_am") = iBSDate(GLBESCHEINIGUNGDR.Item("DAT_WIEDERVORLAGE"))
                        BESCHEINIGUNGDR.Item("Beantragt_von") = iBSStr(GLBESCHEINIGUNGDR.Item("BEANTRAGT_VON"))
                        If iBSStr(GLBESCHEINIGUNGDR.Item("BEANTRAGT_AM")) <> "" Then BESCHEINIGUNGDR.Item("Beantragt_am") = iBSDate(GLBESCHEINIGUNGDR.Item("BEANTRAGT_AM"))
                        If iBSStr(GLBESCHEINIGUNGDR.Item("ERHALTEN_AM")) <> "" Then BESCHEINIGUNGDR.Item("Erhalten_am") = iBSDate(GLBESCHEINIGUNGDR.Item("ERHALTEN_AM"))
                        BESCHEINIGUNGDR.Item("Langtext") = iBSStr(GLBESCHEINIGUNGDR.Item("LTEXT"))
                        ' A zero amount leaves Betrag1 DBNull, so the report shows a blank field
                        ' instead of 0.
                        If iBSDbl(GLBESCHEINIGUNGDR.Item("BETRAG1")) <> 0 Then BESCHEINIGUNGDR.Item("Betrag1") = iBSDbl(GLBESCHEINIGUNGDR.Item("BETRAG1"))

                        LLdsDRUCK.Tables("Bescheinigung").Rows.Add(BESCHEINIGUNGDR)
                    Next

                    ' Fill appends, so the rows of this type are removed before the next type's
                    ' query; otherwise they would be printed again under the next type.
                    GLBESCHEINIGUNGDT.Rows.Clear()
                    OdbcDA.Dispose()
                    OdbcCmd.Dispose()
                End If
            Next
        Catch ex As Exception
            ' Failures are reported and swallowed; certificate rows added before the error stay in
            ' the DataSet.
            Dim ST As New StackTrace

            Dim FM As New Fehlermeldung(ST, ex, False, "")
        Finally
            GLBESCHEINIGUNGDT.Dispose()
            If OdbcDA IsNot Nothing Then OdbcDA.Dispose()
            If OdbcCmd IsNot Nothing Then OdbcCmd.Dispose()
        End Try

    End Sub


    '''################################################################################################################################
    '''################################################################################################################################
    ''' <summary>
    ''' beendet den Druck
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    '''################################################################################################################################
    '''################################################################################################################################
    Private Sub EndeDrucken()

        ' Stays empty unless the print-file step fills it; it is later used for the PDF name and
        ' passed to the Excel export.
        Dim DatName As String = ""

        Try
            ' The print file is stored only with print management active and a positive SPNR; a
            ' failure shows a message but output still continues.
            If MitDruckVerw AndAlso SPNR > 0 Then
                If iBSDruck.DruckDateiOK(SPNR, LLdsDRUCK, DatName, "", PfadLLVorlage) = False Then
                    MessageBox.Show("Druckdatei kann nicht abgestellt werden.", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            ' On the exemptions tab the Excel check box takes precedence over both the designer and
            ' the preview or PDF output.
            If uchkFSExcel.Checked AndAlso utcPGM.ActiveTab.Key.ToUpper = "FSDRUCKEN" Then
                ' The Excel export gets the print file name, which is empty when no print file was
                ' stored.
                EndeDruckenXLS_FS(DatName)
            Else
                ' In designer mode the template is chosen by tab, GLSUBVERW_FS or GLSUBVERW_SB,
                ' matching the LLAuswahlVorlage property set in Mache_LLdsDRUCK.
                If LLDesignerAufrufen Then
                    ' The form name is the fallback template name for any tab other than the two
                    ' print tabs.
                    Dim LLDruckname As String = Name

                    Select Case utcPGM.ActiveTab.Key.ToUpper
                        Case "FSDRUCKEN"
                            LLDruckname = "GLSUBVERW_FS"
                        Case "SBDRUCKEN"
                            LLDruckname = "GLSUBVERW_SB"
                    End Select
                    Dim DRLLVorlage As New DRLLVorlage

                    DRLLVorlage.DesignerAufrufen(GLDLLVar.LL_LicensingInfo, GLDLLVar.PfadLLVorlagen, GLDLLVar.VERFAHREN, GLDLLVar.Firma, 0, LLDruckname, LLdsDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsVariables)
                    ' The designer dialog is modal, so it is disposed only after the user closes
                    ' it.
                    DRLLVorlage.ShowDialog()
                    DRLLVorlage.Dispose()
                Else
                    Dim LLAufruf As New LLAufruf

                    Dim LLAusgabeFormat As LLAufruf.CLSAusgabeFormat
                    Dim LLPDFName As String = ""
                    ' PDF output replaces the print file's extension with .PDF in the same folder,
                    ' so X\Y.dat becomes X\Y.PDF; without print management LLPDFName stays empty.
                    If AusgabeFormat = DRLLVorlage.PGMAusgabeFormat.PDF Then
                        LLAusgabeFormat = LLAufruf.CLSAusgabeFormat.PDF
                        If MitDruckVerw Then
                            LLPDFName = Path.GetDirectoryName(DatName) & "\" & Path.GetFileNameWithoutExtension(DatName) & ".PDF"
                        End If
                    Else
                        ' Any output format other than PDF is shown as a preview.
                        LLAusgabeFormat = LLAufruf.CLSAusgabeFormat.Vorschau
                    End If
                    ' KOPF is passed as the master table and the list project type with
                    ' AsVariables mode, matching the extended properties written to the DataSet.
                    LLAufruf.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, PfadLLVorlage, LLdsDRUCK, "KOPF", LlProject.List, LlAutoMasterMode.AsVariables, LLAusgabeFormat, LLPDFName)
                End If
            End If
        Catch ex As Exception
            Dim ST As New StackTrace

            Dim FM As New Fehlermeldung(ST, ex, False, "")
        End Try
    End Sub


    '''#####################################################################################################################
    '''#####################################################################################################################
    ''' <summary>
    '''   initialisiert die Druckvariablen 
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    '''#####################################################################################################################
    Private Function InitDrucken() As Boolean

        Dim ergebnis As Boolean

        Try
            ' The timestamp is taken once here so that DatumZeit, Datum and Uhrzeit in the header
            ' row all describe the same moment.
            AktDatumZeit = ZeitMarke()

            ergebnis = True

        Catch ex As Exception
            Dim ST As New StackTrace

            Dim FM As New Fehlermeldung(ST, ex, False, "")
            ' False is returned only when taking the timestamp throws.
            ergebnis = False
        End Try

        Return ergebnis

    End Function

    '''#####################################################################################################################
    '''#####################################################################################################################
    ''' <summary>
    '''   erzeugt alle DatenTabellen incl. Relations für Druck
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    '''#####################################################################################################################
    Private Sub Mache_LLdsDRUCK()

        Try
            'ab hier LL-Druck -------------------------------------------------------------------------------------------------
            Select Case utcPGM.ActiveTab.Key.ToUpper
                Case "FSDRUCKEN"
                    'DataSet
                    LLdsDRUCK = New DataSet("GLSUBVERW_FS.Druck")
                    ' These extended properties carry the template name and the engine settings
                    ' along with the data.
                    LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLSUBVERW_FS")
                    'wenn der Datengrund abgearbeitet ist wird LL aufgerufen (GLSUBVERW_FS.lsm)
                    LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
                    LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
                    LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

                    'DataTable KOPF
                    Dim KOPF As New DataTable("KOPF")
                    KOPF.Columns.Add("Bezeichnung", GetType(String))
                    KOPF.Columns.Add("DatumZeit", GetType(DateTime))
                    KOPF.Columns.Add("Verbindung", GetType(Integer))
                    ' Firma is Decimal here while the exemption query binds it as Int; the header
                    ' only stores the value.
                    KOPF.Columns.Add("Firma", GetType(Decimal))
                    KOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
                    KOPF.Columns.Add("Datum", GetType(String))
                    KOPF.Columns.Add("Uhrzeit", GetType(String))
                    KOPF.Columns.Add("Benutzer_kurz", GetType(String))
                    KOPF.Columns.Add("Benutzer", GetType(String))
                    KOPF.Columns.Add("Anwendungs_Name", GetType(String))
                    KOPF.Columns.Add("Anwendungs_Release", GetType(String))
                    KOPF.Columns.Add("Anwendungs_Copyright", GetType(String))
                    KOPF.Columns.Add("Programm_Name", GetType(String))
                    KOPF.Columns.Add("Formular", GetType(String))
                    LLdsDRUCK.Tables.Add(KOPF)

                    'DataTable Freistellung
                    Dim Freistellung As New DataTable("Freistellung")
                    Freistellung.Columns.Add("Verbindung", GetType(Integer))
                    Freistellung.Columns.Add("Kontenart", GetType(String))
                    Freistellung.Columns.Add("Konto", GetType(Long))
                    Freistellung.Columns.Add("AdresseNummer", GetType(Long))
                    Freistellung.Columns.Add("AdresseName1", GetType(String))
                    Freistellung.Columns.Add("AdresseName2", GetType(String))
                    Freistellung.Columns.Add("AdresseStrasse", GetType(String))
                    Freistellung.Columns.Add("AdressePLZ", GetType(String))
                    Freistellung.Columns.Add("AdresseOrt", GetType(String))
                    ' Date columns allow DBNull by default, which lets the fill methods leave
                    ' missing dates unset.
                    Freistellung.Columns.Add("gültig_von", GetType(Date))
                    Freistellung.Columns.Add("gültig_bis", GetType(Date))
                    Freistellung.Columns.Add("FinanzamtNummer", GetType(Integer))
                    Freistellung.Columns.Add("FinanzamtName", GetType(String))
                    Freistellung.Columns.Add("SteuerNummer", GetType(String))
                    Freistellung.Columns.Add("SicherheitsNummer", GetType(String))
                    LLdsDRUCK.Tables.Add(Freistellung)

                    'Relations
                    LLdsDRUCK.Relations.Add(New DataRelation("V0", KOPF.Columns("Verbindung"), Freistellung.Columns("Verbindung")))
                Case "SBDRUCKEN"
                    'DataSet
                    LLdsDRUCK = New DataSet("GLSUBVERW_SB.Druck")
                    LLdsDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", "GLSUBVERW_SB")
                    'wenn der Datengrund abgearbeitet ist wird LL aufgerufen (GLSUBVERW_SB.lsm)
                    LLdsDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
                    LLdsDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
                    LLdsDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

                    'DataTable KOPF
                    Dim KOPF As New DataTable("KOPF")
                    KOPF.Columns.Add("Bezeichnung", GetType(String))
                    KOPF.Columns.Add("DatumZeit", GetType(DateTime))
                    KOPF.Columns.Add("Verbindung", GetType(Integer))
                    KOPF.Columns.Add("Firma", GetType(Decimal))
                    KOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
                    KOPF.Columns.Add("Datum", GetType(String))
                    KOPF.Columns.Add("Uhrzeit", GetType(String))
                    KOPF.Columns.Add("Benutzer_kurz", GetType(String))
                    KOPF.Columns.Add("Benutzer", GetType(String))
                    KOPF.Columns.Add("Anwendungs_Name", GetType(String))
                    KOPF.Columns.Add("Anwendungs_Release", GetType(String))
                    KOPF.Columns.Add("Anwendungs_Copyright", GetType(String))
                    KOPF.Columns.Add("Programm_Name", GetType(String))
                    KOPF.Columns.Add("Formular", GetType(String))
                    ' These four columns exist only in the certificates schema; Drucken_SB writes
                    ' them, so running it against the exemptions schema would fail on the column
                    ' lookup.
                    KOPF.Columns.Add("Variante", GetType(String))
                    KOPF.Columns.Add("Variante_lang", GetType(String))
                    KOPF.Columns.Add("Zeitraum_von", GetType(Date))
                    KOPF.Columns.Add("Zeitraum_bis", GetType(Date))
                    LLdsDRUCK.Tables.Add(KOPF)

                    'DataTable Bescheinigungen
                    Dim Bescheinigung As New DataTable("Bescheinigung")
                    Bescheinigung.Columns.Add("Verbindung", GetType(Integer))
                    Bescheinigung.Columns.Add("AdresseNummer", GetType(Long))
                    Bescheinigung.Columns.Add("AdresseName1", GetType(String))
                    Bescheinigung.Columns.Add("Art_kurz", GetType(String))
                    Bescheinigung.Columns.Add("Art_lang", GetType(String))
                    Bescheinigung.Columns.Add("gültig_von", GetType(Date))
                    Bescheinigung.Columns.Add("gültig_bis", GetType(Date))
                    Bescheinigung.Columns.Add("Kurztext", GetType(String))
                    Bescheinigung.Columns.Add("Wiedervorlage_am", GetType(Date))
                    Bescheinigung.Columns.Add("Beantragt_von", GetType(String))
                    Bescheinigung.Columns.Add("Beantragt_am", GetType(Date))
                    Bescheinigung.Columns.Add("Erhalten_am", GetType(Date))
                    Bescheinigung.Columns.Add("Langtext", GetType(String))
                    ' Betrag1 is Double, the same type Drucken_SB converts the amount to.
                    Bescheinigung.Columns.Add("Betrag1", GetType(Double))
                    LLdsDRUCK.Tables.Add(Bescheinigung)

                    'Relations
                    LLdsDRUCK.Relations.Add(New DataRelation("V0", KOPF.Columns("Verbindung"), Bescheinigung.Columns("Verbindung")))
            End Select
        Catch ex As Exception
            ' A failure here is reported and swallowed, which can leave LLdsDRUCK with only part
            ' of its tables or relations.
            Dim ST As New StackTrace

            Dim FM As New Fehlermeldung(ST, ex, False, "")
        End Try
    End Sub


End Class
