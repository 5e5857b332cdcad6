' Prepares and starts a list printout. L_AUSGABE reads the template name and builds the LLDRUCK
' dataset with one KOPF row and many DATEN rows, linked through the Verbindung value. It fills
' them from the project row in dtKABPRO, an address lookup in GLADRES and the grids ZFANZ and
' KAANZ, then chooses the output kind and passes everything to GL.LLAufruf.Starten. DATEN rows are
' told apart only by their Gruppe code and are added in a fixed order, so the row sequence is part
' of what Starten receives. Output goes either to a fixed per-user PDF in the temp folder, which
' must be deletable first, or to a time-stamped file in the project folder BAUAKTE_PROJEKT;
' L_ISTVIEWER helps the deletion step by matching running processes against the configured viewer
' paths.
Imports CYLARIA.ENTW.iBS, CYLARIA.ENTW.iBSWColumn, CYLARIA.ENTW.iBSWDateColumn, CYLARIA.ENTW.iBSWTextColumn, CYLARIA.ENTW.iBSWNumericColumn, CYLARIA.ENTW.iBSWCurrencyColumn
Imports Infragistics.Win, Infragistics.Win.UltraWinGrid, Infragistics.Win.UltraWinToolbars
Imports System, System.IO, System.Math
Imports Infragistics.Win.UltraWinCalcManager
Imports System.Data, System.Data.Odbc
Imports GL
Partial Friend Class KABZG220
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Datenbankzugriff"

    ''' <summary>
    ''' Runs in three stages that share the form field LLDRUCK: build the dataset schema, fill it,
    ''' then choose the output target and hand it over. Each stage has its own handler that reports
    ''' through Fehlermeldung. A schema failure is only reported and filling still runs, while any
    ''' fill failure ends the sub before anything is printed. The status text set during the
    ''' hand-over is cleared at the end, both on the normal path and after a reported output error.
    ''' </summary>
    Private Sub L_AUSGABE()

        '------------------------------------------------------------------------------------------
        'Bestimmen der Druckvorlage
        '------------------------------------------------------------------------------------------
        Try
            '*** Liste neu 2004
            DruckVorlage = CType(DD_DV, UltraWinGrid.UltraCombo).Text
        Catch ex As Exception
            DruckVorlage = CType(DD_DV, UltraWinGrid.UltraCombo).Text
        End Try


        '------------------------------------------------------------------------------------------
        'Aufbau des Datasets inkl. der Parameter für den Aufruf
        '------------------------------------------------------------------------------------------
        Try
            ' A new dataset is created on every call, so rows from an earlier print never carry
            ' over; its name is the template name plus .Druck, e.g. template X gives X.Druck.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")


            ' These named values travel with the dataset to LLAuf.Starten: the template name, the
            ' list project type, the master mode and KOPF as the data member.
            With LLDRUCK.ExtendedProperties
                .Add("LLAuswahlVorlage", DruckVorlage)
                .Add("LLAutoProjectType", "List")
                .Add("LLAutoMasterMode", "AsVariables")
                .Add("LLDataMember", "KOPF")
            End With


            '------------------------------------------------------------------------------------------
            'Aufbau der Kopftabelle
            '------------------------------------------------------------------------------------------
            Dim dtKOPF As New DataTable("KOPF")

            ' KOPF receives exactly one row per print; most of its columns are strings because the
            ' values are either written preformatted or taken as they are from form controls.
            dtKOPF.Columns.Add("Bezeichnung", GetType(System.String))
            dtKOPF.Columns.Add("Verbindung", GetType(System.String))          'Verbindung für die Kostenarten

            dtKOPF.Columns.Add("Firma", GetType(System.Decimal))
            dtKOPF.Columns.Add("Firma_Bezeichnung", GetType(System.String))
            dtKOPF.Columns.Add("Datum", GetType(System.String))
            dtKOPF.Columns.Add("Verteiler_Drucker", GetType(System.String))
            dtKOPF.Columns.Add("Mengenherkunft", GetType(System.String))

            dtKOPF.Columns.Add("Projektnummer", GetType(System.String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_1", GetType(System.String))

            ' Combined column of project number, a dash and KUBEZ1, e.g. number A100 and short
            ' name Hall give A100 - Hall.
            dtKOPF.Columns.Add("Projektnummer - Kubez1", GetType(System.String))

            dtKOPF.Columns.Add("Projektkurzbezeichnis_2", GetType(System.String))
            dtKOPF.Columns.Add("Projektkurzbezeichnis_3", GetType(System.String))

            dtKOPF.Columns.Add("AG Name 1", GetType(System.String))

            dtKOPF.Columns.Add("Summe_aus_Fiktivpositionen", GetType(System.String))
            dtKOPF.Columns.Add("Summe_aus_Umlagepositionen", GetType(System.String))
            dtKOPF.Columns.Add("Summe_Angebot", GetType(System.String))
            dtKOPF.Columns.Add("Summe_Kostenarten", GetType(System.String))
            dtKOPF.Columns.Add("Differenz_Angebot_Kostenarten", GetType(System.String))

            dtKOPF.Columns.Add("Summe_aus_NEP_Positionen", GetType(System.String))

            dtKOPF.Columns.Add("Summe_NEP", GetType(System.String))

            LLDRUCK.Tables.Add(dtKOPF)


            '------------------------------------------------------------------------------------------
            'Aufbau der Datentabelle
            '------------------------------------------------------------------------------------------
            Dim dtDaten As New DataTable("DATEN")

            'Kopfdaten
            dtDaten.Columns.Add("Verbindung", GetType(System.String))    'Verbindung für Kostenarten
            ' Gruppe holds a numeric code as text. Every DATEN row gets one, and for many rows it
            ' is the only value besides Verbindung.
            dtDaten.Columns.Add("Gruppe", GetType(System.String))

            ' Faktoren_ columns are filled only in group 150 rows, one per ZFANZ grid row that has
            ' a KNR.
            dtDaten.Columns.Add("Faktoren_Nummer", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_Bezeichnung", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_Korrekturfaktor", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_Mittellohn_Netto", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_Mittellohn_mit_Zuschlag", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_Zuschlagsfaktor", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_BGK", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_AGK", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_WuG", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_Gesamtfaktor", GetType(System.String))
            dtDaten.Columns.Add("Faktoren_Mittellohn_Brutto", GetType(System.String))

            'Gruppe 250
            dtDaten.Columns.Add("Summen_Nummer", GetType(System.String))
            ' Summen_ columns are filled in group 250 rows, one per KAANZ row, and in the single
            ' group 260 total row.
            dtDaten.Columns.Add("Summen_Bezeichnung", GetType(System.String))
            dtDaten.Columns.Add("Summen_Stunden", GetType(System.String))
            dtDaten.Columns.Add("Summen_Netto", GetType(System.String))
            dtDaten.Columns.Add("Summen_Zuschlagsfaktor", GetType(System.String))
            dtDaten.Columns.Add("Summen_BGK", GetType(System.String))
            dtDaten.Columns.Add("Summen_AGK", GetType(System.String))
            dtDaten.Columns.Add("Summen_WuG", GetType(System.String))
            dtDaten.Columns.Add("Summen_Gesamt", GetType(System.String))
            dtDaten.Columns.Add("Summen_Prozentanteil", GetType(System.String))
            ' Decimal twins of hours and net amount, set only in group 250 rows. They are stored
            ' unformatted and never blanked, unlike the display strings beside them.
            dtDaten.Columns.Add("Summen_Stunden_DEZ", GetType(System.Decimal))
            dtDaten.Columns.Add("Summen_Netto_DEZ", GetType(System.Decimal))

            'Gruppe 290
            dtDaten.Columns.Add("Summe_Angebot", GetType(System.String))
            ' These carry the same control values as the KOPF columns of the same names, and are
            ' filled only in the group 290 row.
            dtDaten.Columns.Add("Summe_Kostenarten", GetType(System.String))
            dtDaten.Columns.Add("Differenz_Angebot_Kostenarten", GetType(System.String))

            'Gruppe 291
            dtDaten.Columns.Add("Summen_NEP", GetType(System.String))

            ' Summen_HKA takes the raw HKA cell of each KAANZ row without formatting.
            dtDaten.Columns.Add("Summen_HKA", GetType(System.String))

            ' Prozent_ columns turn the ZFANZ factors into percentages for group 250 rows; the
            ' formulas are in the KAANZ loop below.
            dtDaten.Columns.Add("Prozent_Zuschlagsfaktor", GetType(System.String))
            dtDaten.Columns.Add("Prozent_BGK", GetType(System.String))
            dtDaten.Columns.Add("Prozent_AGK", GetType(System.String))
            dtDaten.Columns.Add("Prozent_WuG", GetType(System.String))
            dtDaten.Columns.Add("Prozent_Gesamt", GetType(System.String))

            LLDRUCK.Tables.Add(dtDaten)


            ' Relation V0 links KOPF.Verbindung to DATEN.Verbindung. Creating it with default
            ' constraints adds a unique key on the parent column and a foreign key on the child
            ' column, so a DATEN row can only be added once the KOPF row with the same value
            ' exists. Every row here uses Daten, which makes all DATEN rows children of the one
            ' KOPF row.
            LLDRUCK.Relations.Add(New DataRelation("V0", dtKOPF.Columns("Verbindung"), dtDaten.Columns("Verbindung")))

        Catch ex As Exception
            ' Schema errors are only reported here; execution continues into the fill stage below.
            Dim st As New StackTrace
            Dim lcErrText As String = ""
            Dim f As New Fehlermeldung(st, ex, False, lcErrText)

        End Try

        '------------------------------------------------------------------------------------------
        'Füllen der Kopftabelle inkl. berechneter Werte
        '------------------------------------------------------------------------------------------

        Try


            Dim row As DataRow

            ' NewRow only creates a row with the KOPF schema; it does not join the table until
            ' Rows.Add further down.
            row = LLDRUCK.Tables("KOPF").NewRow



            ' Must equal the Verbindung value of every DATEN row so that relation V0 finds the
            ' parent.
            row("Verbindung") = "Daten"


            row("Firma_Bezeichnung") = GL.iBSVariable.GLDLLVar.Firmenname
            ' The dots are literal characters in this custom pattern, so the date reads as
            ' dd.MM.yyyy whatever the culture's date separator is.
            row("Datum") = Date.Today.ToString("dd.MM.yyyy")
            row("Verteiler_Drucker") = DD_DRU.Text


            ' LV takes precedence over VA when both menu items are checked; with neither checked,
            ' the text falls back to Fakturmengen.
            If tsm_MH_LV.Checked = True Then
                row("Mengenherkunft") = "Mengenherkunft: LV-Mengen"
            ElseIf tsm_MH_VA.Checked = True Then
                row("Mengenherkunft") = "Mengenherkunft: VA-Mengen"
            Else
                row("Mengenherkunft") = "Mengenherkunft: Fakturmengen"
            End If


            row("Projektnummer") = GLModule.iBSStr(PROJEKT_NR).Trim
            ' dtKABPRO must hold at least one row. With none, Rows(0) throws, and the outer
            ' handler reports it and ends the sub without printing.
            row("Projektkurzbezeichnis_1") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

            row("Projektnummer - Kubez1") = GLModule.iBSStr(PROJEKT_NR).Trim & " - " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim

            row("Projektkurzbezeichnis_2") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            row("Projektkurzbezeichnis_3") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            Using cmd As New OdbcCommand

                Try

                    cmd.Parameters.Clear()
                    cmd.Connection = cnnPGMDBIBS
                    cmd.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                    ' BAUHERR1 is converted with iBSInt and bound to the positional ? placeholder
                    ' as an ODBC Int.
                    cmd.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
                    cmd.CommandType = Data.CommandType.Text

                    ' daGLADRES and dtGLADRES are form fields. The table is replaced on each call,
                    ' so afterwards it holds the address rows of this print.
                    daGLADRES.SelectCommand = cmd
                    dtGLADRES = New DataTable
                    daGLADRES.Fill(dtGLADRES)


                    ' A missing address does not stop the print: instead of a customer name, the
                    ' column gets a text naming the ident that was not found.
                    If dtGLADRES.Rows.Count = 0 Then
                        row("AG Name 1") = "Identnummer: " & GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & " nicht vorhanden!"
                    Else
                        row("AG Name 1") = GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
                    End If

                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim lcErrText As String = ""
                    Dim f As New Fehlermeldung(st, ex, False, lcErrText)

                    ' A failed lookup ends the sub with no output; leaving the Using block still
                    ' disposes the command.
                    Exit Sub

                End Try


            End Using

            ' These totals come straight from the Value of form controls and are written into
            ' string columns without formatting here.
            row("Summe_aus_Fiktivpositionen") = GESAMT_FIK.Value
            row("Summe_aus_Umlagepositionen") = GESAMT_UML.Value
            row("Summe_Angebot") = GESAMT_N.Value
            row("Summe_Kostenarten") = KA_GES.Value
            row("Differenz_Angebot_Kostenarten") = KA_DIF.Value

            row("Summe_aus_NEP_Positionen") = GESAMT_NEP.Value

            ' Adding the KOPF row here, before any DATEN row, satisfies the foreign key of
            ' relation V0.
            LLDRUCK.Tables("KOPF").Rows.Add(row)

            '------------------------------------------------------------------------------------------
            'Füllen der Datentabelle inkl. berechneter Werte
            '------------------------------------------------------------------------------------------
            Dim NewRow As DataRow

            ' This first row is used only when CB_NS is unchecked; otherwise it is never added and
            ' is replaced when the group 200 row is created.
            NewRow = LLDRUCK.Tables("DATEN").NewRow


            ' With CB_NS checked, groups 100, 110, 150, 190, 195 and 999 are skipped, and DATEN
            ' starts at group 200.
            If CB_NS.Checked = False Then

                NewRow("Verbindung") = "Daten"
                ' Rows that set only Verbindung and Gruppe carry no values; Starten receives the
                ' group code alone for them.
                NewRow("Gruppe") = "100"
                LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

                NewRow = LLDRUCK.Tables("DATEN").NewRow
                NewRow("Verbindung") = "Daten"
                NewRow("Gruppe") = "110"
                LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

                Try
                    For Each zeile As UltraGridRow In ZFANZ.Rows      'füllen
                        ' ZFANZ rows with an empty KNR produce no group 150 row.
                        If zeile.Cells("KNR").Value = "" Then Continue For

                        NewRow = LLDRUCK.Tables("DATEN").NewRow


                        NewRow("Verbindung") = "Daten"
                        NewRow("Gruppe") = "150"

                        NewRow("Faktoren_Nummer") = zeile.Cells("KNR").Value
                        NewRow("Faktoren_Bezeichnung") = zeile.Cells("KBZ").Value


                        ' Each factor is formatted with six decimals and at least one integer
                        ' digit, e.g. 1.25 gives 1,250000 under a comma-decimal culture. The test
                        ' below compares against 0,000000, so a zero factor is printed as an empty
                        ' field.
                        NewRow("Faktoren_Korrekturfaktor") = iBSDec(zeile.Cells("KFAK").Value).ToString("##0.000000")
                        If NewRow("Faktoren_Korrekturfaktor") = "0,000000" Then NewRow("Faktoren_Korrekturfaktor") = ""

                        ' Wage amounts use two decimals instead and are blanked when they format
                        ' as 0,00.
                        NewRow("Faktoren_Mittellohn_Netto") = iBSDec(zeile.Cells("MLA").Value).ToString("##0.00")
                        If NewRow("Faktoren_Mittellohn_Netto") = "0,00" Then NewRow("Faktoren_Mittellohn_Netto") = ""

                        NewRow("Faktoren_Zuschlagsfaktor") = iBSDec(zeile.Cells("ZFAK").Value).ToString("##0.000000")
                        If NewRow("Faktoren_Zuschlagsfaktor") = "0,000000" Then NewRow("Faktoren_Zuschlagsfaktor") = ""

                        NewRow("Faktoren_Mittellohn_mit_Zuschlag") = iBSDec(zeile.Cells("MLZ").Value).ToString("##0.00")
                        If NewRow("Faktoren_Mittellohn_mit_Zuschlag") = "0,00" Then NewRow("Faktoren_Mittellohn_mit_Zuschlag") = ""

                        NewRow("Faktoren_BGK") = iBSDec(zeile.Cells("BGK").Value).ToString("##0.000000")
                        If NewRow("Faktoren_BGK") = "0,000000" Then NewRow("Faktoren_BGK") = ""

                        NewRow("Faktoren_AGK") = iBSDec(zeile.Cells("AGK").Value).ToString("##0.000000")
                        If NewRow("Faktoren_AGK") = "0,000000" Then NewRow("Faktoren_AGK") = ""

                        NewRow("Faktoren_WuG") = iBSDec(zeile.Cells("WUG").Value).ToString("##0.000000")
                        If NewRow("Faktoren_WuG") = "0,000000" Then NewRow("Faktoren_WuG") = ""

                        NewRow("Faktoren_Gesamtfaktor") = iBSDec(zeile.Cells("BFAK").Value).ToString("##0.000000")
                        If NewRow("Faktoren_Gesamtfaktor") = "0,000000" Then NewRow("Faktoren_Gesamtfaktor") = ""

                        NewRow("Faktoren_Mittellohn_Brutto") = iBSDec(zeile.Cells("MLB").Value).ToString("##0.00")
                        If NewRow("Faktoren_Mittellohn_Brutto") = "0,00" Then NewRow("Faktoren_Mittellohn_Brutto") = ""

                        LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

                    Next
                Catch ex As Exception
                    Dim st As New StackTrace
                    Dim lcErrText As String = ""
                    Dim f As New Fehlermeldung(st, ex, False, lcErrText)

                    ' An error in any ZFANZ row ends the sub, so the rows already added are never
                    ' printed.
                    Exit Sub
                End Try

                NewRow = LLDRUCK.Tables("DATEN").NewRow
                NewRow("Verbindung") = "Daten"
                NewRow("Gruppe") = "190"
                LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

                NewRow = LLDRUCK.Tables("DATEN").NewRow
                NewRow("Verbindung") = "Daten"
                NewRow("Gruppe") = "195"
                LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

                ' CB_2S adds one more row with group code 999 at the end of the factor section.
                If CB_2S.Checked = True Then
                    NewRow = LLDRUCK.Tables("DATEN").NewRow
                    NewRow("Verbindung") = "Daten"
                    NewRow("Gruppe") = "999"
                    LLDRUCK.Tables("DATEN").Rows.Add(NewRow)
                End If


            End If


            ' Groups 200 and 210 are added whether CB_NS is checked or not.
            NewRow = LLDRUCK.Tables("DATEN").NewRow
            NewRow("Verbindung") = "Daten"
            NewRow("Gruppe") = "200"
            LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

            NewRow = LLDRUCK.Tables("DATEN").NewRow
            NewRow("Verbindung") = "Daten"
            NewRow("Gruppe") = "210"
            LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

            ' Running totals over all KAANZ rows, written into the group 260 total row after the
            ' loop.
            Dim STD As Decimal = 0
            Dim NET As Decimal = 0
            Dim GEM As Decimal = 0
            Dim BGK As Decimal = 0
            Dim AGK As Decimal = 0
            Dim WUG As Decimal = 0
            Dim SUM As Decimal = 0
            Dim NEP As Decimal = 0
            Dim HKA As Decimal = 0

            Try
                ' A indexes both grids: KAANZ row A supplies the amounts, and the ZFANZ row at the
                ' same index A supplies the factors for the percentage columns, so both grids are
                ' read in the same row order.
                For A = 0 To KAANZ.Rows.Count - 1
                    NewRow = LLDRUCK.Tables("DATEN").NewRow
                    NewRow("Verbindung") = "Daten"
                    NewRow("Gruppe") = "250"


                    NewRow("Summen_Nummer") = KAANZ.Rows(A).Cells("KNR").Value
                    NewRow("Summen_HKA") = KAANZ.Rows(A).Cells("HKA").Value
                    NewRow("Summen_Bezeichnung") = KAANZ.Rows(A).Cells("KBZ").Value
                    ' Amounts use grouped thousands and two decimals, e.g. 1234.5 becomes 1.234,50
                    ' under a German culture; a zero result is blanked in the same way as in the
                    ' factor rows.
                    NewRow("Summen_Stunden") = iBSDec(KAANZ.Rows(A).Cells("STD").Value).ToString("###,###,##0.00")
                    If NewRow("Summen_Stunden") = "0,00" Then NewRow("Summen_Stunden") = ""

                    NewRow("Summen_Netto") = iBSDec(KAANZ.Rows(A).Cells("NET").Value).ToString("###,###,##0.00")
                    If NewRow("Summen_Netto") = "0,00" Then NewRow("Summen_Netto") = ""

                    ' Summen_Zuschlagsfaktor is filled from the GEM cell, formatted as an amount
                    ' with two decimals.
                    NewRow("Summen_Zuschlagsfaktor") = iBSDec(KAANZ.Rows(A).Cells("GEM").Value).ToString("###,###,##0.00")
                    If NewRow("Summen_Zuschlagsfaktor") = "0,00" Then NewRow("Summen_Zuschlagsfaktor") = ""

                    NewRow("Summen_BGK") = iBSDec(KAANZ.Rows(A).Cells("BGA").Value).ToString("###,###,##0.00")
                    If NewRow("Summen_BGK") = "0,00" Then NewRow("Summen_BGK") = ""

                    NewRow("Summen_AGK") = iBSDec(KAANZ.Rows(A).Cells("AGA").Value).ToString("###,###,##0.00")
                    If NewRow("Summen_AGK") = "0,00" Then NewRow("Summen_AGK") = ""

                    NewRow("Summen_WuG") = iBSDec(KAANZ.Rows(A).Cells("WUA").Value).ToString("###,###,##0.00")
                    If NewRow("Summen_WuG") = "0,00" Then NewRow("Summen_WuG") = ""

                    NewRow("Summen_Gesamt") = iBSDec(KAANZ.Rows(A).Cells("SUM").Value).ToString("###,###,##0.00")
                    If NewRow("Summen_Gesamt") = "0,00" Then NewRow("Summen_Gesamt") = ""



                    ' When SUM is zero but SHK is not, the displayed total shows SHK instead. The
                    ' running total SUM below still adds the SUM cell, so such rows add zero to
                    ' the group 260 total.
                    If iBSDec(KAANZ.Rows(A).Cells("SUM").Value) = 0 And iBSDec(KAANZ.Rows(A).Cells("SHK").Value) <> 0 Then NewRow("Summen_Gesamt") = iBSDec(KAANZ.Rows(A).Cells("SHK").Value).ToString("###,###,##0.00")
                    NewRow("Summen_Prozentanteil") = iBSDec(KAANZ.Rows(A).Cells("UPR").Value).ToString("###,###,##0.00")
                    If NewRow("Summen_Prozentanteil") = "0,00" Then NewRow("Summen_Prozentanteil") = ""


                    NewRow("Summen_Stunden_DEZ") = iBSDec(KAANZ.Rows(A).Cells("STD").Value)
                    NewRow("Summen_Netto_DEZ") = iBSDec(KAANZ.Rows(A).Cells("NET").Value)

                    ' Summen_NEP receives the decimal itself, so its text is the plain converted
                    ' number, with no grouping and no blanking.
                    NewRow("Summen_NEP") = iBSDec(KAANZ.Rows(A).Cells("NEP").Value)

                    ' Each percentage is shown only when the matching amount in this row is
                    ' nonzero; the check reads the formatted string already stored in the row, not
                    ' the grid cell.
                    If iBSDec(NewRow("Summen_Zuschlagsfaktor")) = 0 Then
                        NewRow("Prozent_Zuschlagsfaktor") = ""
                    Else
                        ' Percentage from a factor: (factor − 1) × 100, rounded to two places with
                        ' midpoints away from zero, e.g. ZFAK 1.25 gives 25.00. Here 1 is
                        ' subtracted from the cell value before iBSDec converts it.
                        NewRow("Prozent_Zuschlagsfaktor") = Round(iBSDec(ZFANZ.Rows(A).Cells("ZFAK").Value - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                    End If


                    If iBSDec(NewRow("Summen_BGK")) = 0 Then
                        NewRow("Prozent_BGK") = ""
                    Else
                        NewRow("Prozent_BGK") = Round(iBSDec(ZFANZ.Rows(A).Cells("BGK").Value - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                    End If

                    If iBSDec(NewRow("Summen_AGK")) = 0 Then
                        NewRow("Prozent_AGK") = ""
                    Else
                        ' The AGK share is the increase AGK adds on top of BGK: (BGK × AGK − BGK)
                        ' × 100. Example: BGK 1.10 and AGK 1.05 give 1.155 − 1.10 = 0.055, shown
                        ' as 5.50.
                        NewRow("Prozent_AGK") = Round(((iBSDec(ZFANZ.Rows(A).Cells("BGK").Value) * iBSDec(ZFANZ.Rows(A).Cells("AGK").Value)) - iBSDec(ZFANZ.Rows(A).Cells("BGK").Value)) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")

                    End If


                    If iBSDec(NewRow("Summen_WuG")) = 0 Then
                        NewRow("Prozent_WuG") = ""
                    Else
                        ' The WuG share is the further increase from WUG on top of BGK × AGK.
                        ' Example: 1.10, 1.05 and 1.02 give 1.1781 − 1.155 = 0.0231, shown as
                        ' 2.31.
                        NewRow("Prozent_WuG") = Round(((iBSDec(ZFANZ.Rows(A).Cells("BGK").Value) * iBSDec(ZFANZ.Rows(A).Cells("AGK").Value) * iBSDec(ZFANZ.Rows(A).Cells("WUG").Value)) - (iBSDec(ZFANZ.Rows(A).Cells("BGK").Value) * iBSDec(ZFANZ.Rows(A).Cells("AGK").Value))) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                    End If


                    If iBSDec(NewRow("Summen_Gesamt")) = 0 Then
                        NewRow("Prozent_Gesamt") = ""
                    Else
                        ' The overall percentage uses BFAK in the same way, e.g. BFAK 1.40 gives
                        ' 40.00.
                        NewRow("Prozent_Gesamt") = Round((iBSDec(ZFANZ.Rows(A).Cells("BFAK").Value) - 1) * 100, 2, MidpointRounding.AwayFromZero).ToString("##0.00")
                    End If
                    STD += iBSDec(KAANZ.Rows(A).Cells("STD").Value)
                    NET += iBSDec(KAANZ.Rows(A).Cells("NET").Value)
                    GEM += iBSDec(KAANZ.Rows(A).Cells("GEM").Value)
                    BGK += iBSDec(KAANZ.Rows(A).Cells("BGA").Value)
                    AGK += iBSDec(KAANZ.Rows(A).Cells("AGA").Value)
                    WUG += iBSDec(KAANZ.Rows(A).Cells("WUA").Value)
                    SUM += iBSDec(KAANZ.Rows(A).Cells("SUM").Value)
                    NEP += iBSDec(KAANZ.Rows(A).Cells("NEP").Value)
                    ' HKA adds up the UPR percentage cells, not the HKA cells; the sum feeds
                    ' Summen_Prozentanteil of the total row.
                    HKA += iBSDec(KAANZ.Rows(A).Cells("UPR").Value)

                    LLDRUCK.Tables("DATEN").Rows.Add(NewRow)
                Next
            Catch ex As Exception
                Dim st As New StackTrace
                Dim lcErrText As String = ""
                Dim f As New Fehlermeldung(st, ex, False, lcErrText)

                Exit Sub
            End Try


            ' Group 260 is the total row. Its amounts are formatted but never blanked, so a zero
            ' total keeps its formatted zero text.
            NewRow = LLDRUCK.Tables("DATEN").NewRow
            NewRow("Verbindung") = "Daten"
            NewRow("Gruppe") = "260"
            NewRow("Summen_Nummer") = ""
            NewRow("Summen_Bezeichnung") = "***Gesamtsummen"
            NewRow("Summen_Stunden") = STD.ToString("###,###,##0.00")
            NewRow("Summen_Netto") = NET.ToString("###,###,##0.00")
            NewRow("Summen_Zuschlagsfaktor") = GEM.ToString("###,###,##0.00")
            NewRow("Summen_BGK") = BGK.ToString("###,###,##0.00")
            NewRow("Summen_AGK") = AGK.ToString("###,###,##0.00")
            NewRow("Summen_WuG") = WUG.ToString("###,###,##0.00")
            NewRow("Summen_Gesamt") = SUM.ToString("###,###,##0.00")
            NewRow("Summen_NEP") = NEP.ToString("###,###,##0.00")
            NewRow("Summen_Prozentanteil") = HKA.ToString("###,###,##0.00")

            LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

            ' Group 290 repeats the KOPF totals, taken from the same controls.
            NewRow = LLDRUCK.Tables("DATEN").NewRow
            NewRow("Verbindung") = "Daten"
            NewRow("Gruppe") = "290"

            NewRow("Summe_Angebot") = GESAMT_N.Value
            NewRow("Summe_Kostenarten") = KA_GES.Value
            NewRow("Differenz_Angebot_Kostenarten") = KA_DIF.Value
            LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

            NewRow = LLDRUCK.Tables("DATEN").NewRow
            NewRow("Verbindung") = "Daten"
            NewRow("Gruppe") = "291"
            ' Group 291 carries the overall NEP value from GESAMT_NEP; the group 295 row that
            ' follows carries only its code.
            NewRow("Summen_NEP") = GESAMT_NEP.Value
            LLDRUCK.Tables("DATEN").Rows.Add(NewRow)


            NewRow = LLDRUCK.Tables("DATEN").NewRow
            NewRow("Verbindung") = "Daten"
            NewRow("Gruppe") = "295"
            LLDRUCK.Tables("DATEN").Rows.Add(NewRow)

        Catch ex As Exception
            ' Errors while filling are reported, and the sub ends without output.
            Dim st As New StackTrace
            Dim lcErrText As String = ""
            Dim f As New Fehlermeldung(st, ex, False, lcErrText)

            Exit Sub
        End Try

        '------------------------------------------------------------------------------------------
        'Prüfung ob Druck per PDF oder Vorschau
        '------------------------------------------------------------------------------------------
        Dim BAPDF As String
        ' Target file name, set by whichever of the two branches below matches the archive
        ' setting, and passed unchanged to Starten.
        BAPDF = ""

        Try

            'Druck oder Vorschau
            Dim Ausgabeart As GL.LLAufruf.CLSAusgabeFormat

            '*** Drucken auf Standarddrucker
            Ausgabeart = GL.LLAufruf.CLSAusgabeFormat.StandardDrucker

            ' PDF wins over preview; with neither box checked, the printer selection dialog is
            ' used.
            If CB_PDF.Checked = True Then
                '*** PDF Datei erzeugen
                Ausgabeart = GL.LLAufruf.CLSAusgabeFormat.PDF
            Else
                If CB_VOR.Checked = True Then
                    '*** Druckvorschau anzeigen
                    Ausgabeart = GL.LLAufruf.CLSAusgabeFormat.Vorschau
                Else
                    '*** Drucken
                    Ausgabeart = GL.LLAufruf.CLSAusgabeFormat.DruckerAuswahlDialog
                End If
            End If

            ' The global template folder is set before the full template path is built from the
            ' same setting.
            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = BAR_Global.DRUCKVORLAGEN
            Dim DVORLAGE As String = BAR_Global.DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"
            Dim DateiOK As Boolean

            'Prüfung ob Liste schon mal aufgerufen (Datei vorhanden?)

            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then

                ' Without a project folder, or with CB_BA unchecked, output goes to one fixed file
                ' per user in TMPDIR, e.g. user USER1 gives KABZG220_USER1.PDF, so the file from
                ' an earlier run has to be removed first.
                BAPDF = BAR_Global.TMPDIR & "KABZG220_" & BENUTZER & ".PDF"

                If System.IO.File.Exists(BAPDF) = True Then
                    Try
                        System.IO.File.Delete(BAPDF)
                    Catch ex As Exception
                        ' A failed delete starts a search among processes that own a main window,
                        ' looking for one whose name contains acrord32 or matches one of the two
                        ' configured viewer paths; only the first match is offered for closing.
                        For Each proz As Process In Process.GetProcesses()
                            If proz.MainWindowHandle <> IntPtr.Zero Then
                                If proz.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or L_ISTVIEWER(BAR_Global.PDFVIEWER, proz.ProcessName) Or L_ISTVIEWER(BAR_Global.PDFVIEWER_USER, proz.ProcessName) Then
                                    BAR_Global.ASKText = ""
                                    ' ASKText is rebuilt from scratch: T entries hold the text
                                    ' lines and B entries the choices offered, with unused slots
                                    ' set to empty.
                                    PutItemID(BAR_Global.ASKText, "T0", "Eine Anzeige dieser Liste ist momentan noch aktiv, kann jetzt aber beendet werden!")
                                    PutItemID(BAR_Global.ASKText, "T1", "")
                                    PutItemID(BAR_Global.ASKText, "T2", "")
                                    PutItemID(BAR_Global.ASKText, "T3", "")
                                    PutItemID(BAR_Global.ASKText, "T4", "")
                                    PutItemID(BAR_Global.ASKText, "T5", "")

                                    PutItemID(BAR_Global.ASKText, "B0", "OK, Anzeige beenden")
                                    PutItemID(BAR_Global.ASKText, "B1", "Abbruch")
                                    PutItemID(BAR_Global.ASKText, "B2", "")
                                    PutItemID(BAR_Global.ASKText, "B3", "")
                                    PutItemID(BAR_Global.ASKText, "B4", "")
                                    PutItemID(BAR_Global.ASKText, "B5", "")

                                    PutItemID(BAR_Global.ASKText, "BI", "?")

                                    ' DollarStatus is reset before BAR.ASK and read back
                                    ' afterwards. A value of 1 kills the process and waits half a
                                    ' second before the second delete attempt; any other value
                                    ' ends the sub without printing.
                                    DollarStatus = 0
                                    BAR.ASK()
                                    If DollarStatus = 1 Then
                                        proz.Kill()
                                        System.Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                    End Try

                    ' Second delete attempt, which is also reached when no matching process was
                    ' found; if it still fails, the user is told and the sub ends.
                    Try
                        System.IO.File.Delete(BAPDF)
                    Catch ex As Exception
                        BAR_Global.ASKText = ""
                        PutItemID(BAR_Global.ASKText, "T0", "Die Anzeige der Liste ist immer noch aktiv, Abbruch!")
                        PutItemID(BAR_Global.ASKText, "T1", "")
                        PutItemID(BAR_Global.ASKText, "T2", "")
                        PutItemID(BAR_Global.ASKText, "T3", "")
                        PutItemID(BAR_Global.ASKText, "T4", "")
                        PutItemID(BAR_Global.ASKText, "T5", "")

                        PutItemID(BAR_Global.ASKText, "B0", "OK")
                        PutItemID(BAR_Global.ASKText, "B1", "")
                        PutItemID(BAR_Global.ASKText, "B2", "")
                        PutItemID(BAR_Global.ASKText, "B3", "")
                        PutItemID(BAR_Global.ASKText, "B4", "")
                        PutItemID(BAR_Global.ASKText, "B5", "")

                        PutItemID(BAR_Global.ASKText, "BI", "F")

                        DollarStatus = 0
                        BAR.ASK()
                        Exit Sub
                    End Try
                End If
            Else

                Dim tt As Integer = 0

                Dim mm As String
                Dim hh As String
                Dim mi As String
                Dim si As String
                Dim jj As String

                ' Month, day, hour and minute are padded to two digits by string concatenation,
                ' e.g. hour 9 gives 09. si holds the day, and seconds are not used.
                mm = Date.Now.Month
                tt = mm.Length
                If tt = 1 Then
                    mm = 0 & mm
                End If

                si = Date.Now.Day
                tt = si.Length
                If tt = 1 Then
                    si = 0 & si
                End If
                hh = Date.Now.Hour
                tt = hh.Length
                If tt = 1 Then
                    hh = 0 & hh
                End If
                mi = Date.Now.Minute
                tt = mi.Length
                If tt = 1 Then
                    mi = 0 & mi
                End If

                jj = Date.Now.Year & "_" & mm & "_" & si & "__" & hh & "_" & mi
                ' The archive name joins year_month_day__hour_minute, the report name and the user
                ' in brackets. Unlike the temp branch, no extension is appended here, and names
                ' repeat within the same minute for the same user.
                BAPDF = BAUAKTE_PROJEKT & "\" & jj & "_Zuschlagsfaktoren_" & "[" & BENUTZER & "]"

                Dim info As System.IO.DirectoryInfo

                ' The project folder is created when missing, so Starten can write into it.
                If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then
                    info = System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If

            End If


            ' The wait cursor and status text are set, and Me.Refresh repaints the form so the
            ' text shows before the hand-over.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")

            Me.Refresh()


            '*** Liste neu 2004
            If LLDesignerAufrufen = True Then
                ' L_LLDESIGNER is called with an empty first argument and the template path;
                ' LLDRUCK is not passed to it, and the sub returns after clearing the status text.
                L_LLDESIGNER("", DVORLAGE)
                iBS_SetStatusText("")
                Me.Refresh()
                Exit Sub
            Else

                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Me.Refresh()

                Dim LLAuf As New GL.LLAufruf

                ' Starten gets the licensing info, the user, the template path, the filled dataset
                ' with KOPF as the driving table, the list project type, AsFields as master mode,
                ' the chosen output kind and the target file; the Boolean it returns is treated as
                ' success below.
                DateiOK = LLAuf.Starten(GL.iBSVariable.GLDLLVar.LL_LicensingInfo,
                                        GL.iBSVariable.GLDLLVar.Benutzer,
                                        DVORLAGE,
                                        LLDRUCK,
                                        "KOPF",
                                        combit.Reporting.LlProject.List,
                                        combit.Reporting.LlAutoMasterMode.AsFields,
                                        Ausgabeart,
                                        BAPDF)

                ' On failure, the message shows the target file path in line T2 so the user can
                ' check the folder and access rights.
                If DateiOK = False Then
                    BAR_Global.ASKText = ""
                    PutItemID(BAR_Global.ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(BAR_Global.ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                    PutItemID(BAR_Global.ASKText, "T2", BAPDF)
                    PutItemID(BAR_Global.ASKText, "T3", "")
                    PutItemID(BAR_Global.ASKText, "T4", "")
                    PutItemID(BAR_Global.ASKText, "T5", "")

                    PutItemID(BAR_Global.ASKText, "B0", "OK")
                    PutItemID(BAR_Global.ASKText, "B1", "")
                    PutItemID(BAR_Global.ASKText, "B2", "")
                    PutItemID(BAR_Global.ASKText, "B3", "")
                    PutItemID(BAR_Global.ASKText, "B4", "")
                    PutItemID(BAR_Global.ASKText, "B5", "")

                    PutItemID(BAR_Global.ASKText, "BI", "F")

                    DollarStatus = 0
                    BAR.ASK()

                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace
            Dim lcErrText As String = ""
            Dim f As New Fehlermeldung(st, ex, False, lcErrText)

        End Try

        ' Reached after a normal hand-over and after a reported output error; clears the status
        ' text.
        iBS_SetStatusText("")
        Me.Refresh()


    End Sub

    ''' <summary>
    ''' True when the viewer setting names the program file of the given process.
    ''' </summary>
    Private Function L_ISTVIEWER(ByVal Pfad As String, ByVal Name As String) As Boolean
        ' Lower-cases and trims the setting, drops a leading quote, and appends .exe to the
        ' process name. It matches when the setting starts with that file name or contains it
        ' after a backslash. Example: the setting "Tools\View.exe" /p and process View give
        ' tools\view.exe" /p, which contains \view.exe.
        Dim p As String = Pfad.ToLower.Trim.TrimStart(""""c)
        Dim n As String = Name.ToLower & ".exe"
        Return p.StartsWith(n) OrElse p.IndexOf("\" & n) >= 0
    End Function

#End Region

End Class
