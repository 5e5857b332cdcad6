' Builds report data from the current project, the form's option controls and its grids, then
' passes it to LLAufruf.Starten for printing, preview or a PDF file. L_AUSGABE first defines a
' KOPF table that gets one header row and a wide DATEN table, linked through their Verbindung
' columns. Each DATEN row fills only the columns that belong to its Gruppe code. It then adds the
' header row, the optional surcharge-factor and cost-type blocks, the detail rows read from DRANZ
' and any blocks placed at the end. Last, it writes the totals into the header row. Shared fields
' such as LLDRUCK, BAR_Global.dtGLADRES and DollarStatus are written along the way, and the
' selection range is cleared after output.
Imports Infragistics.Win
Partial Public Class KABUR255
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Ausgabe"
    ''' <summary>
    ''' Takes no arguments and reads everything from form controls and fields. The order of steps
    ''' matters: the KOPF row must be in its table before any DATEN row is added, because the V0
    ''' relation checks each child row against a parent. Failures in most blocks are passed to a new
    ''' GL.Fehlermeldung. Some blocks then leave with Exit Sub, while others let the method carry on
    ''' with a partial DataSet.
    ''' </summary>
    Private Sub L_AUSGABE()

        ' DruckVorlage is the template name chosen in DD_DV. It names the DataSet, is stored as
        ' LLAuswahlVorlage, and builds the .LST path used for output.
        Try
            DruckVorlage = DD_DV.Text
        Catch ex As Exception
            DruckVorlage = DD_DV.Text
        End Try

        ' Counts the TYP 'P' rows of DRANZ. Summe_Anzahl_Positionen is written with 0 during the
        ' header block and again with the final count after the detail loop.
        Dim PositionsCount As Integer = 0

        ' Net total for the header. It stays 0 unless a cost-type block meets a 260 row with
        ' hours, and it drives Summe_Netto, Summe_Brutto and Summe_MWST.
        Dim GesamtSumme As Decimal = 0

        Try

            ' A new DataSet is built on every call, so rows from an earlier print never carry over
            ' into LLDRUCK.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")

            'KOPFDRUCKTABELLE
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            ' These properties hold the same project type, master mode and data member ('KOPF')
            ' that are later passed as arguments to Starten.
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")
            ' KOPF gets exactly one row. The unique constraint that the V0 relation puts on its
            ' Verbindung column would reject a second row holding 'Daten'.
            Dim dttempKOPF As DataTable = New DataTable("KOPF")
            dttempKOPF.Columns.Add("Bezeichnung", GetType(String))
            dttempKOPF.Columns.Add("Verbindung", GetType(String))
            dttempKOPF.Columns.Add("Firma", GetType(Decimal))
            dttempKOPF.Columns.Add("Firma_Bezeichnung", GetType(String))
            dttempKOPF.Columns.Add("Datum", GetType(String))
            dttempKOPF.Columns.Add("Verteiler_Drucker", GetType(String))
            dttempKOPF.Columns.Add("Mengenherkunft", GetType(String))
            dttempKOPF.Columns.Add("Uhrzeit", GetType(String))
            dttempKOPF.Columns.Add("Projektnummer", GetType(String))
            dttempKOPF.Columns.Add("Projektkurzbezeichnis_1", GetType(String))
            dttempKOPF.Columns.Add("Projektnummer - Kubez1", GetType(String))
            dttempKOPF.Columns.Add("Projektkurzbezeichnis_2", GetType(String))
            dttempKOPF.Columns.Add("Projektkurzbezeichnis_3", GetType(String))
            dttempKOPF.Columns.Add("AG Name 1", GetType(String))
            dttempKOPF.Columns.Add("Druck_Zuschlagsfaktoren_(JA_NEIN)", GetType(String))
            dttempKOPF.Columns.Add("Druck_Kostenartensummen_(JA_NEIN)", GetType(String))
            dttempKOPF.Columns.Add("Druck_Zuschlagsfaktoren_am_Ende_(JA_NEIN)", GetType(String))
            dttempKOPF.Columns.Add("Bauherr_Adresse", GetType(String))
            dttempKOPF.Columns.Add("Submission", GetType(String))
            dttempKOPF.Columns.Add("Kalkulator", GetType(String))
            dttempKOPF.Columns.Add("Summe_Anzahl_Positionen", GetType(String))
            dttempKOPF.Columns.Add("Summe_Netto", GetType(String))
            dttempKOPF.Columns.Add("Summe_Brutto", GetType(String))
            dttempKOPF.Columns.Add("Summe_MWST", GetType(String))
            dttempKOPF.Columns.Add("Summe_MWST_Prozent", GetType(String))
            LLDRUCK.Tables.Add(dttempKOPF)

            'DATEN
            Dim dttempDATEN As DataTable = New DataTable("DATEN")
            ' DATEN is flat: every printed line, whatever its kind, is one row here, and the
            ' Gruppe code tells the template which column set is filled. Columns that a row's
            ' group does not use stay DBNull. All columns are strings, so numbers are formatted
            ' before they are stored.
            dttempDATEN.Columns.Add("Verbindung", GetType(String))
            dttempDATEN.Columns.Add("Gruppe", GetType(String))

            'ZUSCHLAGSFAKTOREN
            dttempDATEN.Columns.Add("Faktoren_Nummer", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Bezeichnung", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Korrekturfaktor", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Mittellohn_Netto", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Zuschlagsfaktor", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Mittellohn_mit_Zuschlag", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_BGK", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_AGK", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_WuG", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Gesamtfaktor", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Gesamtfaktor_ohne_ZFAK", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Gesamtfaktor_mit__ZFAK", GetType(String))
            dttempDATEN.Columns.Add("Faktoren_Mittellohn_Brutto", GetType(String))

            ' Cost-type sum columns. Summen_DLohn is filled only on the derived 262 row.
            dttempDATEN.Columns.Add("Summen_Nummer", GetType(String))
            dttempDATEN.Columns.Add("Summen_Bezeichnung", GetType(String))
            dttempDATEN.Columns.Add("Summen_Stunden", GetType(String))
            dttempDATEN.Columns.Add("Summen_Netto", GetType(String))
            dttempDATEN.Columns.Add("Summen_Zuschlagsfaktor", GetType(String))
            dttempDATEN.Columns.Add("Summen_BGK", GetType(String))
            dttempDATEN.Columns.Add("Summen_AGK", GetType(String))
            dttempDATEN.Columns.Add("Summen_WuG", GetType(String))
            dttempDATEN.Columns.Add("Summen_Gesamt", GetType(String))
            dttempDATEN.Columns.Add("Summen_Prozentanteil", GetType(String))
            dttempDATEN.Columns.Add("Summen_DLohn", GetType(String))

            dttempDATEN.Columns.Add("Stufe_Nummer", GetType(String))
            dttempDATEN.Columns.Add("Stufe_Bezeichnung", GetType(String))

            dttempDATEN.Columns.Add("Stufensumme_Nummer", GetType(String))
            dttempDATEN.Columns.Add("Stufensumme_Bezeichnung", GetType(String))
            dttempDATEN.Columns.Add("Stufensumme_Stunden", GetType(String))
            dttempDATEN.Columns.Add("Stufensumme_Betrag", GetType(String))

            dttempDATEN.Columns.Add("Gesamtsumme_Bezeichnung", GetType(String))
            dttempDATEN.Columns.Add("Gesamtsumme_Stunden", GetType(String))
            dttempDATEN.Columns.Add("Gesamtsumme_Betrag", GetType(String))
            dttempDATEN.Columns.Add("Gesamtsumme_Nachlass_EUR", GetType(String))
            dttempDATEN.Columns.Add("Gesamtsumme_Nachlass_PRO", GetType(String))
            dttempDATEN.Columns.Add("Gesamtsumme_Nachlass_NSU", GetType(String))

            ' Columns for position (400), position variable (450) and note (460) rows. Their
            ' values are copied from DRANZ cells without reformatting.
            dttempDATEN.Columns.Add("Position_Nummer", GetType(String))
            dttempDATEN.Columns.Add("Position_Bezeichnung", GetType(String))
            dttempDATEN.Columns.Add("Position_LV_Menge", GetType(String))

            dttempDATEN.Columns.Add("Position_ME", GetType(String))
            dttempDATEN.Columns.Add("Position_Stunden", GetType(String))
            dttempDATEN.Columns.Add("Position_Kosten", GetType(String))
            dttempDATEN.Columns.Add("Position_Zuschlag", GetType(String))
            dttempDATEN.Columns.Add("Position_EP", GetType(String))
            dttempDATEN.Columns.Add("Position_EP_Z", GetType(String))
            dttempDATEN.Columns.Add("Position_GP", GetType(String))
            dttempDATEN.Columns.Add("Position_Kommentar", GetType(String))

            dttempDATEN.Columns.Add("Positionsvariable_Bezeichnung", GetType(String))

            dttempDATEN.Columns.Add("Positionsnotiz", GetType(String))

            ' Columns for TYP 'T' rows (group 500). TL_Nummer comes from characters pulled out of
            ' the description, and TL_Bezeichnung_mit_Ansätzen joins the description, factor and
            ' performance with ' | '.
            dttempDATEN.Columns.Add("TL_Nummer", GetType(String))
            dttempDATEN.Columns.Add("TL_ME", GetType(String))
            dttempDATEN.Columns.Add("TL_Bezeichnung", GetType(String))
            dttempDATEN.Columns.Add("TL_Bezeichnung_mit_Ansätzen", GetType(String))
            dttempDATEN.Columns.Add("TL_Faktor", GetType(String))
            dttempDATEN.Columns.Add("TL_Leistung", GetType(String))
            dttempDATEN.Columns.Add("TL_Stunden", GetType(String))
            dttempDATEN.Columns.Add("TL_Kosten", GetType(String))
            dttempDATEN.Columns.Add("TL_Zuschlag", GetType(String))
            dttempDATEN.Columns.Add("TL_EP", GetType(String))
            dttempDATEN.Columns.Add("TL_GP", GetType(String))
            dttempDATEN.Columns.Add("TL_Kommentar", GetType(String))

            ' Columns for TYP 'E' rows (group 600). EKT_Kostenart_Nr is the part of KA_ before the
            ' first colon.
            dttempDATEN.Columns.Add("EKT_Nummer", GetType(String))
            dttempDATEN.Columns.Add("EKT_ME", GetType(String))
            dttempDATEN.Columns.Add("EKT_Bezeichnung", GetType(String))
            dttempDATEN.Columns.Add("EKT_Kostenart", GetType(String))
            dttempDATEN.Columns.Add("EKT_Kostenart_Nr", GetType(String))
            dttempDATEN.Columns.Add("EKT_Eingabe", GetType(String))
            dttempDATEN.Columns.Add("EKT_Faktor", GetType(String))
            dttempDATEN.Columns.Add("EKT_Leistung", GetType(String))
            dttempDATEN.Columns.Add("EKT_Stunden", GetType(String))
            dttempDATEN.Columns.Add("EKT_Kosten", GetType(String))
            dttempDATEN.Columns.Add("EKT_Zuschlag", GetType(String))
            dttempDATEN.Columns.Add("EKT_EP", GetType(String))
            dttempDATEN.Columns.Add("EKT_GP", GetType(String))
            dttempDATEN.Columns.Add("EKT_Kommentar", GetType(String))

            LLDRUCK.Tables.Add(dttempDATEN)
            ' With these constructor arguments the relation also creates a unique constraint on
            ' KOPF.Verbindung and a foreign-key constraint on DATEN.Verbindung. Every DATEN row
            ' therefore sets Verbindung to 'Daten' to match the single KOPF row. No DATEN row can
            ' be added until that KOPF row is in the table.
            LLDRUCK.Relations.Add(New System.Data.DataRelation("V0", dttempKOPF.Columns("Verbindung"), dttempDATEN.Columns("Verbindung")))


        Catch ex As Exception
            ' A failure while defining the schema is handed to GL.Fehlermeldung with the current
            ' stack trace, and the method carries on to the header block.
            Dim myST As New StackTrace()
            Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
        End Try

        'KOPF
        Try
            ' The header row is filled field by field and added to KOPF before the first DATEN
            ' row, as the V0 foreign-key constraint requires.
            Dim TMPZEILE As DataRow = LLDRUCK.Tables("KOPF").NewRow
            TMPZEILE("Verbindung") = "Daten"
            TMPZEILE("Datum") = GL.GLModule.iBSDate(H_DATUM.Value).ToString("d")

            Try
                Dim tmpStr As String
                ' Assigning Now to a String uses the current culture's date-and-time text.
                ' Characters 11 to 15 are hours and minutes only when the date part is ten
                ' characters long and followed by a space. A shorter text makes Substring throw,
                ' and '????' is written instead. The project's stored time replaces this value
                ' further down.
                tmpStr = Now
                TMPZEILE("Uhrzeit") = tmpStr.Substring(11, 5)
            Catch ex As Exception
                TMPZEILE("Uhrzeit") = "????"
            End Try


            TMPZEILE("Verteiler_Drucker") = DD_DRU.Text
            ' The quantity-source label follows the menu checks in priority order: LV first, then
            ' VA, and 'Fak. Menge' when neither is checked.
            If tsm_MH_LV.Checked Then
                TMPZEILE("Mengenherkunft") = "LV Menge"
            ElseIf tsm_MH_VA.Checked Then
                TMPZEILE("Mengenherkunft") = "VA Menge"
            Else
                TMPZEILE("Mengenherkunft") = "Fak. Menge"
            End If


            ' dtKABPRO must hold the project in row 0, because every project field below is read
            ' from that row. A BIETER of 0 takes the firm name from GLDLLVar.Firmenname; any other
            ' value is looked up in GLADRES.
            If GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("BIETER")) = 0 Then
                TMPZEILE("Firma_Bezeichnung") = GL.iBSVariable.GLDLLVar.Firmenname
            Else
                ' Using disposes the command when the block ends, including when Exit Sub leaves
                ' from the Catch.
                Using GLADRES As New Odbc.OdbcCommand
                    Try
                        GLADRES.Parameters.Clear()
                        GLADRES.Connection = cnnPGMDBIBS
                        ' Under ODBC the '?' placeholder is positional, so the name 'IDENT' only
                        ' labels the single value bound below.
                        GLADRES.CommandText = ("SELECT * FROM GLADRES WHERE IDENT = ?")
                        GLADRES.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("BIETER"))
                        GLADRES.CommandType = CommandType.Text
                        ' The lookup reuses the shared BAR_Global adapter and replaces
                        ' BAR_Global.dtGLADRES with a new table, so whatever that field held
                        ' before is dropped.
                        BAR_Global.daGLADRES.SelectCommand = GLADRES
                        BAR_Global.dtGLADRES = New DataTable
                        BAR_Global.daGLADRES.Fill(BAR_Global.dtGLADRES)
                        ' An IDENT that finds no row prints a 'nicht vorhanden' text in place of
                        ' the name instead of stopping.
                        If BAR_Global.dtGLADRES.Rows.Count = 0 Then
                            TMPZEILE("Firma_Bezeichnung") = "Identnummer: " & GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("BIETER")) & " nicht vorhanden!"
                        Else
                            TMPZEILE("Firma_Bezeichnung") = GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME1")).Trim
                        End If


                    Catch ex As Exception
                        Dim myST As New StackTrace()
                        Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
                        ' A database failure during the bidder lookup ends the method before
                        ' anything is printed.
                        Exit Sub
                    End Try
                End Using
            End If
            TMPZEILE("Projektnummer") = GL.GLModule.iBSStr(PROJEKT_NR).Trim
            TMPZEILE("Projektkurzbezeichnis_1") = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            ' Combined field: the trimmed project number, ' - ', then the trimmed KUBEZ1.
            TMPZEILE("Projektnummer - Kubez1") = GL.GLModule.iBSStr(PROJEKT_NR).Trim & " - " & GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
            TMPZEILE("Projektkurzbezeichnis_2") = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
            TMPZEILE("Projektkurzbezeichnis_3") = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

            TMPZEILE("Submission") = GL.GLModule.iBSDate(dtKABPRO.Rows(0).Item("SUBMISSION")).ToString("d")
            ' A submission value that yields the default minimum date is printed empty. The
            ' literal matches only when the short date pattern is dd.MM.yyyy.
            If TMPZEILE("Submission") = "01.01.0001" Then TMPZEILE("Submission") = ""

            ' Replaces the clock time written above with the project's UHRZEIT as short time. A
            ' value formatting as '00:00' is treated as unset and printed empty.
            TMPZEILE("Uhrzeit") = GL.GLModule.iBSDate(dtKABPRO.Rows(0).Item("UHRZEIT")).ToString("t")
            If TMPZEILE("Uhrzeit") = "00:00" Then TMPZEILE("Uhrzeit") = ""

            TMPZEILE("Kalkulator") = GL.GLModule.iBSStr(dtKABPRO.Rows(0).Item("KALKULATOR")).Trim

            ' Holds 0 for now; the real count is written into the same field after the detail
            ' loop.
            TMPZEILE("Summe_Anzahl_Positionen") = PositionsCount.ToString("#####0")

            'MWST
            L_LESE_MW(GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("USTNR")))

            ' A second GLADRES lookup, this time for BAUHERR1, which again replaces
            ' BAR_Global.dtGLADRES. A missing row prints a 'nicht vorhanden' text in 'AG Name 1'
            ' and leaves Bauherr_Adresse unset.
            Using GLADRES As New Odbc.OdbcCommand
                Try
                    GLADRES.Parameters.Clear()
                    GLADRES.Connection = cnnPGMDBIBS
                    GLADRES.CommandText = ("SELECT * FROM GLADRES WHERE IDENT = ?")
                    GLADRES.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
                    GLADRES.CommandType = CommandType.Text
                    BAR_Global.daGLADRES.SelectCommand = GLADRES
                    BAR_Global.dtGLADRES = New DataTable
                    BAR_Global.daGLADRES.Fill(BAR_Global.dtGLADRES)
                    If BAR_Global.dtGLADRES.Rows.Count = 0 Then
                        TMPZEILE("AG Name 1") = "Identnummer: " & GL.GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & " nicht vorhanden!"
                    Else
                        TMPZEILE("AG Name 1") = GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME1")).Trim
                        ' The address is built line by line, each line ending in vbCrLf, so the
                        ' result ends with a line break. Example: with only NAME1, STR, PLZ_STR
                        ' and ORT filled, the result has three lines: NAME1, then STR, then
                        ' PLZ_STR and ORT separated by a space. A filled VNAME goes in front of
                        ' NAME1 on the same line.
                        Dim tmpADRESSE As String = ""

                        If GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("ANREDE")).Trim <> "" Then
                            tmpADRESSE &= GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("ANREDE")).Trim & vbCrLf
                        End If
                        If GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("VNAME")).Trim = "" Then
                            tmpADRESSE &= GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME1")).Trim & vbCrLf
                        Else
                            tmpADRESSE &= GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("VNAME")).Trim & " " & _
                                          GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME1")).Trim & vbCrLf
                        End If
                        If GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME2")).Trim <> "" Then
                            tmpADRESSE &= GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME2")).Trim & vbCrLf
                        End If
                        If GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME3")).Trim <> "" Then
                            tmpADRESSE &= GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME3")).Trim & vbCrLf
                        End If
                        If GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME4")).Trim <> "" Then
                            tmpADRESSE &= GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("NAME4")).Trim & vbCrLf
                        End If
                        ' A filled PF switches to post-box lines: 'Postfach ' plus PF, then PLZ_PF
                        ' and ORT_PF. In either case a filled LKZ goes in front of the postal code
                        ' on the same line, followed by a space.
                        If GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("PF")).Trim = "" Then
                            If GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("LKZ")).Trim = "" Then
                                tmpADRESSE &= GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("STR")).Trim & vbCrLf & _
                                              GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & _
                                              GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("ORT")).Trim & vbCrLf
                            Else
                                tmpADRESSE &= GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("STR")).Trim & vbCrLf & _
                                   GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("LKZ")).Trim & " " & _
                                              GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("PLZ_STR")).Trim & " " & _
                                              GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("ORT")).Trim & vbCrLf
                            End If
                        Else
                            If GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("LKZ")).Trim = "" Then
                                tmpADRESSE &= "Postfach " & GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("PF")).Trim & vbCrLf & _
                                    GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("PLZ_PF")).Trim & " " & _
                                    GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("ORT_PF")).Trim & vbCrLf
                            Else
                                tmpADRESSE &= "Postfach " & GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("PF")).Trim & vbCrLf & _
                                              GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("LKZ")).Trim & " " & _
                                    GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("PLZ_PF")).Trim & " " & _
                                    GL.GLModule.iBSStr(BAR_Global.dtGLADRES.Rows(0).Item("ORT_PF")).Trim & vbCrLf
                            End If
                        End If

                        TMPZEILE("Bauherr_Adresse") = tmpADRESSE
                    End If


                Catch ex As Exception
                    Dim myST As New StackTrace()
                    Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
                    ' As with the bidder lookup, a failure here ends the method without output.
                    Exit Sub
                End Try
            End Using

            ' The template receives these options as the strings 'JA' or 'NEIN', not as booleans.
            If CB_PROZUS.Checked Then
                TMPZEILE("Druck_Zuschlagsfaktoren_(JA_NEIN)") = "JA"
            Else
                TMPZEILE("Druck_Zuschlagsfaktoren_(JA_NEIN)") = "NEIN"
            End If

            If CB_PROSUM.Checked Then
                TMPZEILE("Druck_Kostenartensummen_(JA_NEIN)") = "JA"
            Else
                TMPZEILE("Druck_Kostenartensummen_(JA_NEIN)") = "NEIN"
            End If

            ' Adding the row at this point, before any DATEN row, satisfies the V0 foreign-key
            ' constraint.
            LLDRUCK.Tables("KOPF").Rows.Add(TMPZEILE)

            ' The row is already in KOPF, but TMPZEILE still refers to it, so this assignment
            ' reaches the stored row.
            If tsm_ZG_ENDE.Checked Then
                TMPZEILE("Druck_Zuschlagsfaktoren_am_Ende_(JA_NEIN)") = "JA"
            Else
                TMPZEILE("Druck_Zuschlagsfaktoren_am_Ende_(JA_NEIN)") = "NEIN"
            End If

            'Anfang Zuschlagsfaktoren
            If CB_PROZUS.Checked And tsm_ZG_ENDE.Checked = False Then
                ' Factor block at the top, built only when factors are to be printed and not moved
                ' to the end. Rows 100 and 110 carry nothing but Verbindung and Gruppe. Together
                ' with 190 and 195 they bracket the 150 rows.
                Dim TMPDATEN As DataRow = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("Gruppe") = "100"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


                TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("Gruppe") = "110"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)

                Try
                    Dim tmpKFAK As Decimal
                    Dim tmpZFAK As Decimal
                    Dim tmpBGK As Decimal
                    Dim tmpAGK As Decimal
                    Dim tmpWUG As Decimal
                    Dim tmp_FAK As Decimal
                    Dim tmp_BZF As Decimal
                    Dim tmpGO As Boolean = True
                    ' The index ZEILE is also used on KAANZ when CB_PZ0 is checked, which pairs
                    ' row i of both grids. That pairing relies on KAANZ listing its rows in the
                    ' same order and having at least as many rows. An index past its end throws,
                    ' is caught below and ends the method.
                    For ZEILE As Integer = 0 To ZFANZ.Rows.Count - 1
                        ' Factor rows without a KNR are left out of the printed list.
                        If ZFANZ.Rows(ZEILE).Cells("KNR").Value = "" Then Continue For
                        tmpKFAK = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("KFAK").Value)
                        tmpZFAK = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("ZFAK").Value)
                        tmpBGK = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("BGK").Value)
                        tmpAGK = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("AGK").Value)
                        tmpWUG = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("WUG").Value)
                        ' Combined factors are rounded to six places, away from zero at the
                        ' midpoint. Example: KFAK 1, BGK 1,1, AGK 1,05 and WUG 1,02 give tmp_FAK
                        ' 1,1781; adding ZFAK 1,2 gives tmp_BZF 1,41372. Any factor of 0 makes the
                        ' product 0, which the row then prints empty.
                        tmp_FAK = Math.Round(tmpKFAK * tmpBGK * tmpAGK * tmpWUG, 6, MidpointRounding.AwayFromZero)
                        tmp_BZF = Math.Round(tmpKFAK * tmpZFAK * tmpBGK * tmpAGK * tmpWUG, 6, MidpointRounding.AwayFromZero)

                        tmpGO = True
                        If CB_PZ0.Checked Then
                            ' With CB_PZ0 checked, a factor row is skipped when the KAANZ row at
                            ' the same index has a net value of 0.
                            If GL.GLModule.iBSDec(KAANZ.Rows(ZEILE).Cells("NET").Value) = 0 Then tmpGO = False
                        End If

                        If tmpGO = True Then
                            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                            TMPDATEN("Verbindung") = "Daten"
                            TMPDATEN("Gruppe") = "150"

                            TMPDATEN("Faktoren_Nummer") = ZFANZ.Rows(ZEILE).Cells("KNR").Value
                            TMPDATEN("Faktoren_Bezeichnung") = ZFANZ.Rows(ZEILE).Cells("KBZ").Value
                            ' Each value is formatted with six or two decimals and blanked when it
                            ' formats as zero. The literal comparison with '0,000000' or '0,00'
                            ' only blanks under a culture whose decimal separator is a comma;
                            ' under a point culture the zero text stays.
                            TMPDATEN("Faktoren_Korrekturfaktor") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("KFAK").Value).ToString("##0.000000")
                            If TMPDATEN("Faktoren_Korrekturfaktor") = "0,000000" Then TMPDATEN("Faktoren_Korrekturfaktor") = ""
                            TMPDATEN("Faktoren_Mittellohn_Netto") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("MLA").Value).ToString("##0.00")
                            If TMPDATEN("Faktoren_Mittellohn_Netto") = "0,00" Then TMPDATEN("Faktoren_Mittellohn_Netto") = ""
                            TMPDATEN("Faktoren_Zuschlagsfaktor") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("ZFAK").Value).ToString("##0.000000")
                            If TMPDATEN("Faktoren_Zuschlagsfaktor") = "0,000000" Then TMPDATEN("Faktoren_Zuschlagsfaktor") = ""
                            TMPDATEN("Faktoren_Mittellohn_mit_Zuschlag") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("MLZ").Value).ToString("##0.00")
                            If TMPDATEN("Faktoren_Mittellohn_mit_Zuschlag") = "0,00" Then TMPDATEN("Faktoren_Mittellohn_mit_Zuschlag") = ""
                            TMPDATEN("Faktoren_BGK") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("BGK").Value).ToString("##0.000000")
                            If TMPDATEN("Faktoren_BGK") = "0,000000" Then TMPDATEN("Faktoren_BGK") = ""
                            TMPDATEN("Faktoren_AGK") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("AGK").Value).ToString("##0.000000")
                            If TMPDATEN("Faktoren_AGK") = "0,000000" Then TMPDATEN("Faktoren_AGK") = ""
                            TMPDATEN("Faktoren_WuG") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("WUG").Value).ToString("##0.000000")
                            If TMPDATEN("Faktoren_WuG") = "0,000000" Then TMPDATEN("Faktoren_WuG") = ""
                            TMPDATEN("Faktoren_Gesamtfaktor") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("BFAK").Value).ToString("##0.000000")
                            If TMPDATEN("Faktoren_Gesamtfaktor") = "0,000000" Then TMPDATEN("Faktoren_Gesamtfaktor") = ""

                            ' The two derived factors are blanked by testing the Decimal itself,
                            ' so they print empty under any culture.
                            TMPDATEN("Faktoren_Gesamtfaktor_ohne_ZFAK") = GL.GLModule.iBSDec(tmp_FAK).ToString("##0.000000")
                            If tmp_FAK = 0 Then TMPDATEN("Faktoren_Gesamtfaktor_ohne_ZFAK") = ""
                            TMPDATEN("Faktoren_Gesamtfaktor_mit__ZFAK") = GL.GLModule.iBSDec(tmp_BZF).ToString("##0.000000")
                            If tmp_BZF = 0 Then TMPDATEN("Faktoren_Gesamtfaktor_mit__ZFAK") = ""

                            TMPDATEN("Faktoren_Mittellohn_Brutto") = GL.GLModule.iBSDec(ZFANZ.Rows(ZEILE).Cells("MLB").Value).ToString("##0.00")
                            If TMPDATEN("Faktoren_Mittellohn_Brutto") = "0,00" Then TMPDATEN("Faktoren_Mittellohn_Brutto") = ""

                            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)
                        End If
                    Next
                Catch ex As Exception
                    ' A failure in the factor loop ends the method, and the rows built so far are
                    ' never printed.
                    Dim myST As New StackTrace()
                    Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
                    Exit Sub
                End Try

                ' Closing rows 190 and 195 follow the factor rows. The cost-type block uses the
                ' same framing with 200/210 before its rows and 290/295 after.
                TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("Gruppe") = "190"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


                TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("Gruppe") = "195"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)

            End If
            'Ende Zuschlagsfaktoren

            If CB_PROSUM_NS.Checked = True Then
                ' 'GRUPPE' reaches the 'Gruppe' column because DataColumnCollection lookup falls
                ' back to a case-insensitive match. When CB_PROSUM_NS is checked, a 999 row is
                ' placed between the factor block and what follows.
                Dim TMPDATEN As DataRow = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("GRUPPE") = "999"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)
            End If

            'Anfang Kostenartensummen
            If CB_PROSUM.Checked And tsm_ZG_ENDE.Checked = False Then
                ' Cost-type block at the top, used when cost-type sums are wanted and not moved to
                ' the end. It is framed by 200 and 210 before its rows and 290 and 295 after.
                Dim TMPDATEN As DataRow = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("Gruppe") = "200"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


                TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("Gruppe") = "210"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)

                Try
                    For Each KAROW As UltraWinGrid.UltraGridRow In KAANZ.Rows
                        ' With tsm_KA0 checked, cost types whose SUM is 0 are not printed.
                        If tsm_KA0.Checked And GL.GLModule.iBSDec(KAROW.Cells("SUM").Value) = 0 Then Continue For

                        TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                        TMPDATEN("Verbindung") = "Daten"

                        ' A row without KNR gets group 260; only 260 rows produce the derived 262
                        ' row and set GesamtSumme. Rows with a KNR get 250. A filled HKA puts '· '
                        ' in front of the number.
                        If KAROW.Cells("KNR").Value = "" Then
                            TMPDATEN("Gruppe") = "260"
                        Else
                            TMPDATEN("Gruppe") = "250"
                        End If

                        If KAROW.Cells("HKA").Value = "" Then
                            TMPDATEN("Summen_Nummer") = KAROW.Cells("KNR").Value
                        Else
                            TMPDATEN("Summen_Nummer") = "· " & KAROW.Cells("KNR").Value
                        End If
                        TMPDATEN("Summen_Bezeichnung") = KAROW.Cells("KBZ").Value
                        ' Amounts get group separators and two decimals, then are blanked when
                        ' they equal '0,00', under the same comma-culture condition as the factor
                        ' rows.
                        TMPDATEN("Summen_Stunden") = GL.GLModule.iBSDec(KAROW.Cells("STD").Value).ToString("###,###,##0.00")
                        If TMPDATEN("Summen_Stunden") = "0,00" Then TMPDATEN("Summen_Stunden") = ""
                        TMPDATEN("Summen_Netto") = GL.GLModule.iBSDec(KAROW.Cells("NET").Value).ToString("###,###,##0.00")
                        If TMPDATEN("Summen_Netto") = "0,00" Then TMPDATEN("Summen_Netto") = ""
                        TMPDATEN("Summen_Zuschlagsfaktor") = GL.GLModule.iBSDec(KAROW.Cells("GEM").Value).ToString("###,###,##0.00")
                        If TMPDATEN("Summen_Zuschlagsfaktor") = "0,00" Then TMPDATEN("Summen_Zuschlagsfaktor") = ""
                        TMPDATEN("Summen_BGK") = GL.GLModule.iBSDec(KAROW.Cells("BGA").Value).ToString("###,###,##0.00")
                        If TMPDATEN("Summen_BGK") = "0,00" Then TMPDATEN("Summen_BGK") = ""
                        TMPDATEN("Summen_AGK") = GL.GLModule.iBSDec(KAROW.Cells("AGA").Value).ToString("###,###,##0.00")
                        If TMPDATEN("Summen_AGK") = "0,00" Then TMPDATEN("Summen_AGK") = ""
                        TMPDATEN("Summen_WuG") = GL.GLModule.iBSDec(KAROW.Cells("WUA").Value).ToString("###,###,##0.00")
                        If TMPDATEN("Summen_WuG") = "0,00" Then TMPDATEN("Summen_WuG") = ""
                        TMPDATEN("Summen_Gesamt") = GL.GLModule.iBSDec(KAROW.Cells("SUM").Value).ToString("###,###,##0.00")
                        If TMPDATEN("Summen_Gesamt") = "0,00" Then TMPDATEN("Summen_Gesamt") = ""
                        TMPDATEN("Summen_Prozentanteil") = GL.GLModule.iBSDec(KAROW.Cells("UPR").Value).ToString("###,###,##0.00")
                        If TMPDATEN("Summen_Prozentanteil") = "0,00" Then TMPDATEN("Summen_Prozentanteil") = ""

                        LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)
                        ' After a 260 row with hours, a 262 row repeats its hours and total and
                        ' adds the amount per hour. The division reads the formatted strings back
                        ' through iBSDec and rounds to two places. Example: if they read as 100
                        ' hours and 4550, the row shows '45,50 €'.
                        If (TMPDATEN("Gruppe") = "260") And (GL.GLModule.iBSDec(TMPDATEN("Summen_Stunden")) <> 0) Then
                            Dim STUNDENGWERT As String = TMPDATEN("Summen_Stunden")
                            Dim SUMMENGWERT As String = TMPDATEN("Summen_Gesamt")
                            Dim DLOHNGWERT As String = Math.Round(GL.GLModule.iBSDec(TMPDATEN("Summen_Gesamt")) / GL.GLModule.iBSDec(TMPDATEN("Summen_Stunden")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"

                            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                            TMPDATEN("Verbindung") = "Daten"
                            TMPDATEN("Gruppe") = "262"
                            TMPDATEN("Summen_Stunden") = STUNDENGWERT
                            TMPDATEN("Summen_Gesamt") = SUMMENGWERT
                            TMPDATEN("Summen_DLohn") = DLOHNGWERT
                            ' GesamtSumme is assigned for every 260 row with hours. When several
                            ' such rows exist, the last one in grid order sets the header totals.
                            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)
                            ' GesamtSumme is set here, and likewise in the end variant, from the
                            ' first 260 total row that has hours. If the cost-type block is
                            ' switched off, or the total has no hours, it stays 0. The net, gross
                            ' and VAT header fields computed below then print 0,00.
                            GesamtSumme = GL.GLModule.iBSDec(SUMMENGWERT)
                        End If
                    Next
                Catch ex As Exception
                    Dim myST As New StackTrace()
                    Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
                    Exit Sub
                End Try
                TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("Gruppe") = "290"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


                TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                TMPDATEN("Verbindung") = "Daten"
                TMPDATEN("Gruppe") = "295"
                LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)
            End If
            'Ende Kostenartensummen

        Catch ex As Exception
            ' Errors in the header or the leading blocks are handed to GL.Fehlermeldung, and the
            ' method continues with the detail rows.
            Dim myST As New StackTrace()
            Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
        End Try
        'LDF

        Dim LDFZEILE As DataRow = LLDRUCK.Tables("DATEN").NewRow
        ' The detail section always starts with a 999 row, whatever options are set.
        LDFZEILE("Verbindung") = "Daten"
        LDFZEILE("GRUPPE") = "999"
        LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)

        Try
            ' Each DRANZ row is mapped by its TYP code to at most one detail row, except that a
            ' discount adds extra rows after the grand total. Rows are added in grid order, so the
            ' report follows the grid's sequence. 'Q' rows and unknown TYP values add nothing.
            For Each DRROW As UltraWinGrid.UltraGridRow In DRANZ.Rows
                LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                LDFZEILE("Verbindung") = "Daten"
                'Stufen

                If DRROW.Cells("TYP").Value = "Ü" Then

                    ' Headings (group 300) print only when DOZ is filled and SB_NRVON holds 0.
                    If DRROW.Cells("TYP").Value = "Ü" And DRROW.Cells("DOZ").Value <> "" Then
                        If SB_NRVON.Value = 0 Then
                            LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                            LDFZEILE("Verbindung") = "Daten"
                            LDFZEILE("Gruppe") = "300"
                            LDFZEILE("Stufe_Nummer") = DRROW.Cells("DOZ").Value
                            LDFZEILE("Stufe_Bezeichnung") = DRROW.Cells("BEZ").Value
                            LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)
                        End If
                    End If

                ElseIf DRROW.Cells("TYP").Value = "S" Then
                    ' Stage sums and the grand total copy the grid's cell values as they stand,
                    ' without the zero-blanking used for factor and cost rows.
                    LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                    LDFZEILE("Verbindung") = "Daten"
                    LDFZEILE("Gruppe") = "700"
                    LDFZEILE("Stufensumme_Nummer") = DRROW.Cells("DOZ").Value
                    LDFZEILE("Stufensumme_Bezeichnung") = DRROW.Cells("BEZ").Value
                    LDFZEILE("Stufensumme_Stunden") = DRROW.Cells("STD").Value
                    LDFZEILE("Stufensumme_Betrag") = DRROW.Cells("GP_").Value
                    LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)
                ElseIf DRROW.Cells("TYP").Value = "G" Then
                    LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                    LDFZEILE("Verbindung") = "Daten"
                    LDFZEILE("Gruppe") = "800"

                    LDFZEILE("Gesamtsumme_Betrag") = DRROW.Cells("GP_").Value
                    LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)

                    ' A discount adds two rows. The percentage is forced negative, so 3 and -3
                    ' both print -3,00. Example: GP_ 10.000,00 with NACHLASS 3 gives Nachlass_EUR
                    ' -300,00 in row 805 and Nachlass_NSU 9.700,00 in row 810, each rounded to two
                    ' places away from zero.
                    If GL.GLModule.iBSDec(NACHLASS.Value) <> 0 Then
                        Dim NLPRO As Decimal = GL.GLModule.iBSDec(NACHLASS.Value)
                        If NLPRO > 0 Then NLPRO = NLPRO * -1
                        LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                        LDFZEILE("Verbindung") = "Daten"
                        LDFZEILE("Gruppe") = "805"
                        LDFZEILE("Gesamtsumme_Nachlass_PRO") = NLPRO.ToString("##0.00")
                        LDFZEILE("Gesamtsumme_Nachlass_EUR") = Math.Round((GL.GLModule.iBSDec(DRROW.Cells("GP_").Value) * NLPRO) / 100, 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)

                        LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                        LDFZEILE("Verbindung") = "Daten"
                        LDFZEILE("Gruppe") = "810"
                        LDFZEILE("Gesamtsumme_Nachlass_NSU") = Math.Round(GL.GLModule.iBSDec(DRROW.Cells("GP_").Value) + ((GL.GLModule.iBSDec(DRROW.Cells("GP_").Value) * NLPRO) / 100), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00")
                        LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)
                    End If
                ElseIf DRROW.Cells("TYP").Value = "P" Then
                    PositionsCount += 1
                    ' With CB_1OZ checked, every position after the first is preceded by a 999
                    ' row. The first position gets none because PositionsCount is already 1 at
                    ' this point.
                    If PositionsCount > 1 And CB_1OZ.Checked Then
                        LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                        LDFZEILE("Verbindung") = "Daten"
                        LDFZEILE("Gruppe") = "999"
                        LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)
                    End If
                    LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                    LDFZEILE("Verbindung") = "Daten"
                    LDFZEILE("Gruppe") = "400"
                    LDFZEILE("Position_Nummer") = DRROW.Cells("DOZ").Value
                    LDFZEILE("Position_Bezeichnung") = DRROW.Cells("BEZ").Value
                    LDFZEILE("Position_LV_Menge") = DRROW.Cells("LVM").Value
                    LDFZEILE("Position_ME") = DRROW.Cells("DIM").Value
                    LDFZEILE("Position_Stunden") = DRROW.Cells("STD").Value
                    LDFZEILE("Position_Kosten") = DRROW.Cells("KOS").Value
                    LDFZEILE("Position_Zuschlag") = DRROW.Cells("ZFA").Value
                    LDFZEILE("Position_EP") = DRROW.Cells("EP_").Value
                    ' IndexOf >= 0 matches the marker anywhere in the comment, including at its
                    ' first character.
                    If DRROW.Cells("KOM").Value.IndexOf("***NEP") >= 0 Then
                        LDFZEILE("Position_GP") = "***NEP"
                    Else
                        LDFZEILE("Position_GP") = DRROW.Cells("GP_").Value
                    End If
                    LDFZEILE("Position_Kommentar") = DRROW.Cells("KOM").Value
                    LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)

                ElseIf DRROW.Cells("TYP").Value = "V" Then
                    LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                    LDFZEILE("Verbindung") = "Daten"
                    LDFZEILE("Gruppe") = "450"
                    LDFZEILE("Positionsvariable_Bezeichnung") = DRROW.Cells("BEZ").Value
                    LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)
                ElseIf DRROW.Cells("TYP").Value = "N" Then
                    'Positionsnotiz
                    If GL.GLModule.iBSStr(DRROW.Cells("BEZ").Value).Trim = "" Then
                        Continue For
                    End If
                    LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                    LDFZEILE("Verbindung") = "Daten"
                    LDFZEILE("Gruppe") = "460"
                    LDFZEILE("Positionsnotiz") = DRROW.Cells("BEZ").Value
                    LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)
                ElseIf DRROW.Cells("TYP").Value = "Q" Then
                    Continue For
                ElseIf DRROW.Cells("TYP").Value = "T" Then
                    'TL
                    LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                    ' TL rows carry a number built from the description text and a combined
                    ' description that includes the factor and performance values.
                    LDFZEILE("Verbindung") = "Daten"
                    LDFZEILE("Gruppe") = "500"
                    Dim tmpCount As Integer = 0
                    Dim RAZzaepl As Integer = 0
                    Dim tmpBEZNUMMER As String = ""
                    ' Scans at most 100 characters of BEZ and collects every character that is not
                    ' '·' until the second '·'. The first '·' is dropped, but the text between the
                    ' two is kept. Example: '7·12·Text' yields '712'. In a shorter text, Substring
                    ' throws past the end and the scan stops.
                    While tmpCount < 100
                        Try
                            If DRROW.Cells("BEZ").Text.Substring(tmpCount, 1) = "·" Then
                                RAZzaepl += 1
                                If RAZzaepl = 2 Then
                                    Exit While
                                End If

                            Else
                                tmpBEZNUMMER &= DRROW.Cells("BEZ").Text.Substring(tmpCount, 1)
                            End If
                            tmpCount += 1
                        Catch ex As Exception
                            Exit While
                        End Try
                    End While
                    ' The collected text goes through iBSInt before it is stored in the string
                    ' column.
                    LDFZEILE("TL_Nummer") = GL.GLModule.iBSInt(tmpBEZNUMMER)
                    LDFZEILE("TL_ME") = DRROW.Cells("DIM").Value
                    LDFZEILE("TL_Bezeichnung") = DRROW.Cells("BEZ").Value
                    LDFZEILE("TL_Faktor") = DRROW.Cells("RAF").Value
                    LDFZEILE("TL_Leistung") = DRROW.Cells("RAL").Value
                    ' Joins the non-empty parts with ' | '. Example: description X, factor 2 and
                    ' an empty performance give 'X | 2'.
                    If LDFZEILE("TL_Faktor") <> "" And LDFZEILE("TL_Leistung") <> "" Then
                        LDFZEILE("TL_Bezeichnung_mit_Ansätzen") = LDFZEILE("TL_Bezeichnung") & " | " & _
                                                                  LDFZEILE("TL_Faktor") & " | " & _
                                                                  LDFZEILE("TL_Leistung")
                    ElseIf LDFZEILE("TL_Faktor") <> "" Then
                        LDFZEILE("TL_Bezeichnung_mit_Ansätzen") = LDFZEILE("TL_Bezeichnung") & " | " & _
                                                                  LDFZEILE("TL_Faktor")
                    ElseIf LDFZEILE("TL_Leistung") <> "" Then
                        LDFZEILE("TL_Bezeichnung_mit_Ansätzen") = LDFZEILE("TL_Bezeichnung") & " | " & _
                                                                  LDFZEILE("TL_Leistung")
                    Else
                        LDFZEILE("TL_Bezeichnung_mit_Ansätzen") = LDFZEILE("TL_Bezeichnung")
                    End If
                    LDFZEILE("TL_Stunden") = DRROW.Cells("STD").Value
                    LDFZEILE("TL_Kosten") = DRROW.Cells("KOS").Value
                    LDFZEILE("TL_Zuschlag") = DRROW.Cells("ZFA").Value
                    LDFZEILE("TL_EP") = DRROW.Cells("EP_").Value
                    LDFZEILE("TL_GP") = DRROW.Cells("GP_").Value
                    LDFZEILE("TL_Kommentar") = DRROW.Cells("KOM").Value
                    LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)
                ElseIf DRROW.Cells("TYP").Value = "E" Then
                    'EKT
                    If CB_EKT.Checked And DRROW.Cells("BEZ").Text.IndexOf("#") >= 0 Then
                        ' With CB_EKT checked, EKT rows whose description contains '#' are left
                        ' out.
                        Continue For
                    End If
                    LDFZEILE = LLDRUCK.Tables("DATEN").NewRow
                    LDFZEILE("Verbindung") = "Daten"
                    LDFZEILE("Gruppe") = "600"
                    Dim tmpCount As Integer = 0
                    Dim RAZzaepl As Integer = 0
                    Dim PunktGefunden As Integer = 0
                    Dim tmpBEZNUMMER As String = ""
                    ' Works like the TL scan, but characters are collected only after a '.' has
                    ' been seen, and neither '.' nor '·' is kept. Example: '2.17·8·rest' yields
                    ' '178'. A text without '.' collects nothing.
                    While tmpCount < 100
                        Try
                            If DRROW.Cells("BEZ").Text.Substring(tmpCount, 1) = "·" Then
                                RAZzaepl += 1
                                If RAZzaepl = 2 Then
                                    Exit While
                                End If
                            ElseIf DRROW.Cells("BEZ").Text.Substring(tmpCount, 1) = "." Then
                                PunktGefunden = 1
                            Else
                                If PunktGefunden = 1 Then
                                    tmpBEZNUMMER &= DRROW.Cells("BEZ").Text.Substring(tmpCount, 1)
                                End If

                            End If
                            tmpCount += 1
                        Catch ex As Exception
                            Exit While
                        End Try
                    End While
                    LDFZEILE("EKT_Nummer") = GL.GLModule.iBSInt(tmpBEZNUMMER)
                    LDFZEILE("EKT_ME") = DRROW.Cells("DIM").Value
                    LDFZEILE("EKT_Bezeichnung") = DRROW.Cells("BEZ").Value
                    LDFZEILE("EKT_Kostenart") = DRROW.Cells("KA_").Value
                    Try
                        Dim tmpKSA() As String
                        ' KA_ is split at ':' and the part before the first colon becomes the
                        ' cost-type number. A cell value that has no Split member, such as Nothing
                        ' or DBNull, makes the late-bound call throw, and the number is left
                        ' empty.
                        tmpKSA = DRROW.Cells("KA_").Value.split(":")
                        LDFZEILE("EKT_Kostenart_Nr") = tmpKSA(0)
                    Catch ex As Exception
                        LDFZEILE("EKT_Kostenart_Nr") = ""
                    End Try

                    LDFZEILE("EKT_Eingabe") = DRROW.Cells("EIN").Value

                    ' A factor or performance of exactly 1 is cleared in the DRANZ grid cell
                    ' itself, not only in the print row, so the grid keeps the emptied value after
                    ' printing.
                    If GL.GLModule.iBSDec(DRROW.Cells("RAF").Value) = 1 Then
                        DRROW.Cells("RAF").Value = ""
                    End If

                    If GL.GLModule.iBSDec(DRROW.Cells("RAL").Value) = 1 Then
                        DRROW.Cells("RAL").Value = ""
                    End If

                    LDFZEILE("EKT_Faktor") = DRROW.Cells("RAF").Value
                    LDFZEILE("EKT_Leistung") = DRROW.Cells("RAL").Value
                    LDFZEILE("EKT_Stunden") = DRROW.Cells("STD").Value
                    LDFZEILE("EKT_Kosten") = DRROW.Cells("KOS").Value
                    LDFZEILE("EKT_Zuschlag") = DRROW.Cells("ZFA").Value
                    LDFZEILE("EKT_EP") = DRROW.Cells("EP_").Value
                    LDFZEILE("EKT_GP") = DRROW.Cells("GP_").Value
                    LDFZEILE("EKT_Kommentar") = DRROW.Cells("KOM").Value
                    LLDRUCK.Tables("DATEN").Rows.Add(LDFZEILE)
                Else
                    Continue For
                End If
            Next
        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
            Exit Sub
        Finally
        End Try
        'Ende LDF

        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_Anzahl_Positionen") = PositionsCount.ToString("#####0")

        'Zuschlagsfaktoren am Ende
        If tsm_ZG_ENDE.Checked And CB_PROZUS.Checked Then
            ' End variant of the factor block, used when tsm_ZG_ENDE and CB_PROZUS are both
            ' checked. A 999 row separates it from the detail rows. Unlike the top variant it
            ' makes no CB_PZ0 test, so every row with a KNR is printed.
            Dim TMPDATEN As DataRow = LLDRUCK.Tables("DATEN").NewRow

            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("GRUPPE") = "999"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("Gruppe") = "100"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("Gruppe") = "110"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)

            Try
                Dim tmpKFAK As Decimal
                Dim tmpZFAK As Decimal
                Dim tmpBGK As Decimal
                Dim tmpAGK As Decimal
                Dim tmpWUG As Decimal
                Dim tmp_FAK As Decimal
                Dim tmp_BZF As Decimal
                For Each ZFROW As UltraWinGrid.UltraGridRow In ZFANZ.Rows
                    If ZFROW.Cells("KNR").Value = "" Then Continue For
                    tmpKFAK = GL.GLModule.iBSDec(ZFROW.Cells("KFAK").Value)
                    tmpZFAK = GL.GLModule.iBSDec(ZFROW.Cells("ZFAK").Value)
                    tmpBGK = GL.GLModule.iBSDec(ZFROW.Cells("BGK").Value)
                    tmpAGK = GL.GLModule.iBSDec(ZFROW.Cells("AGK").Value)
                    tmpWUG = GL.GLModule.iBSDec(ZFROW.Cells("WUG").Value)
                    tmp_FAK = Math.Round(tmpKFAK * tmpBGK * tmpAGK * tmpWUG, 6, MidpointRounding.AwayFromZero)
                    tmp_BZF = Math.Round(tmpKFAK * tmpZFAK * tmpBGK * tmpAGK * tmpWUG, 6, MidpointRounding.AwayFromZero)

                    TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                    TMPDATEN("Verbindung") = "Daten"
                    TMPDATEN("Gruppe") = "150"

                    TMPDATEN("Faktoren_Nummer") = ZFROW.Cells("KNR").Value
                    TMPDATEN("Faktoren_Bezeichnung") = ZFROW.Cells("KBZ").Value
                    TMPDATEN("Faktoren_Korrekturfaktor") = GL.GLModule.iBSDec(ZFROW.Cells("KFAK").Value).ToString("##0.000000")
                    If TMPDATEN("Faktoren_Korrekturfaktor") = "0,000000" Then TMPDATEN("Faktoren_Korrekturfaktor") = ""
                    TMPDATEN("Faktoren_Mittellohn_Netto") = GL.GLModule.iBSDec(ZFROW.Cells("MLA").Value).ToString("##0.00")
                    If TMPDATEN("Faktoren_Mittellohn_Netto") = "0,00" Then TMPDATEN("Faktoren_Mittellohn_Netto") = ""
                    TMPDATEN("Faktoren_Zuschlagsfaktor") = GL.GLModule.iBSDec(ZFROW.Cells("ZFAK").Value).ToString("##0.000000")
                    If TMPDATEN("Faktoren_Zuschlagsfaktor") = "0,000000" Then TMPDATEN("Faktoren_Zuschlagsfaktor") = ""
                    TMPDATEN("Faktoren_Mittellohn_mit_Zuschlag") = GL.GLModule.iBSDec(ZFROW.Cells("MLZ").Value).ToString("##0.00")
                    If TMPDATEN("Faktoren_Mittellohn_mit_Zuschlag") = "0,00" Then TMPDATEN("Faktoren_Mittellohn_mit_Zuschlag") = ""
                    TMPDATEN("Faktoren_BGK") = GL.GLModule.iBSDec(ZFROW.Cells("BGK").Value).ToString("##0.000000")
                    If TMPDATEN("Faktoren_BGK") = "0,000000" Then TMPDATEN("Faktoren_BGK") = ""
                    TMPDATEN("Faktoren_AGK") = GL.GLModule.iBSDec(ZFROW.Cells("AGK").Value).ToString("##0.000000")
                    If TMPDATEN("Faktoren_AGK") = "0,000000" Then TMPDATEN("Faktoren_AGK") = ""
                    TMPDATEN("Faktoren_WuG") = GL.GLModule.iBSDec(ZFROW.Cells("WUG").Value).ToString("##0.000000")
                    If TMPDATEN("Faktoren_WuG") = "0,000000" Then TMPDATEN("Faktoren_WuG") = ""
                    TMPDATEN("Faktoren_Gesamtfaktor") = GL.GLModule.iBSDec(ZFROW.Cells("BFAK").Value).ToString("##0.000000")
                    If TMPDATEN("Faktoren_Gesamtfaktor") = "0,000000" Then TMPDATEN("Faktoren_Gesamtfaktor") = ""

                    TMPDATEN("Faktoren_Gesamtfaktor_ohne_ZFAK") = GL.GLModule.iBSDec(tmp_FAK).ToString("##0.000000")
                    If tmp_FAK = 0 Then TMPDATEN("Faktoren_Gesamtfaktor_ohne_ZFAK") = ""
                    TMPDATEN("Faktoren_Gesamtfaktor_mit__ZFAK") = GL.GLModule.iBSDec(tmp_BZF).ToString("##0.000000")
                    If tmp_BZF = 0 Then TMPDATEN("Faktoren_Gesamtfaktor_mit__ZFAK") = ""


                    TMPDATEN("Faktoren_Mittellohn_Brutto") = GL.GLModule.iBSDec(ZFROW.Cells("MLB").Value).ToString("##0.00")
                    If TMPDATEN("Faktoren_Mittellohn_Brutto") = "0,00" Then TMPDATEN("Faktoren_Mittellohn_Brutto") = ""

                    LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


                Next
            Catch ex As Exception
                Dim myST As New StackTrace()
                Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
                Exit Sub
            Finally
            End Try

            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("Gruppe") = "190"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)

            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("Gruppe") = "195"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)

        End If

        'Kostenartensummen am Ende
        If CB_PROSUM.Checked And tsm_ZG_ENDE.Checked = True Then
            ' End variant of the cost-type block, placed after the detail rows. GesamtSumme is
            ' final only once this loop finishes, just before the header totals are written.
            Dim TMPDATEN As DataRow = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("Gruppe") = "200"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("Gruppe") = "210"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)

            Try
                For Each KAROW As UltraWinGrid.UltraGridRow In KAANZ.Rows
                    If tsm_KA0.Checked And GL.GLModule.iBSDec(KAROW.Cells("SUM").Value) = 0 Then Continue For

                    TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                    TMPDATEN("Verbindung") = "Daten"

                    If KAROW.Cells("KNR").Value = "" Then
                        TMPDATEN("Gruppe") = "260"
                    Else
                        TMPDATEN("Gruppe") = "250"
                    End If

                    ' In this variant the number is printed as it stands, without the "· " prefix
                    ' for subordinate cost types. GesamtSumme is set from the total row as above.
                    TMPDATEN("Summen_Nummer") = KAROW.Cells("KNR").Value
                    TMPDATEN("Summen_Bezeichnung") = KAROW.Cells("KBZ").Value
                    TMPDATEN("Summen_Stunden") = GL.GLModule.iBSDec(KAROW.Cells("STD").Value).ToString("###,###,##0.00")
                    If TMPDATEN("Summen_Stunden") = "0,00" Then TMPDATEN("Summen_Stunden") = ""
                    TMPDATEN("Summen_Netto") = GL.GLModule.iBSDec(KAROW.Cells("NET").Value).ToString("###,###,##0.00")
                    If TMPDATEN("Summen_Netto") = "0,00" Then TMPDATEN("Summen_Netto") = ""
                    TMPDATEN("Summen_Zuschlagsfaktor") = GL.GLModule.iBSDec(KAROW.Cells("GEM").Value).ToString("###,###,##0.00")
                    If TMPDATEN("Summen_Zuschlagsfaktor") = "0,00" Then TMPDATEN("Summen_Zuschlagsfaktor") = ""
                    TMPDATEN("Summen_BGK") = GL.GLModule.iBSDec(KAROW.Cells("BGA").Value).ToString("###,###,##0.00")
                    If TMPDATEN("Summen_BGK") = "0,00" Then TMPDATEN("Summen_BGK") = ""
                    TMPDATEN("Summen_AGK") = GL.GLModule.iBSDec(KAROW.Cells("AGA").Value).ToString("###,###,##0.00")
                    If TMPDATEN("Summen_AGK") = "0,00" Then TMPDATEN("Summen_AGK") = ""
                    TMPDATEN("Summen_WuG") = GL.GLModule.iBSDec(KAROW.Cells("WUA").Value).ToString("###,###,##0.00")
                    If TMPDATEN("Summen_WuG") = "0,00" Then TMPDATEN("Summen_WuG") = ""
                    TMPDATEN("Summen_Gesamt") = GL.GLModule.iBSDec(KAROW.Cells("SUM").Value).ToString("###,###,##0.00")
                    If TMPDATEN("Summen_Gesamt") = "0,00" Then TMPDATEN("Summen_Gesamt") = ""
                    TMPDATEN("Summen_Prozentanteil") = GL.GLModule.iBSDec(KAROW.Cells("UPR").Value).ToString("###,###,##0.00")
                    If TMPDATEN("Summen_Prozentanteil") = "0,00" Then TMPDATEN("Summen_Prozentanteil") = ""

                    LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)
                    If (TMPDATEN("Gruppe") = "260") And (GL.GLModule.iBSDec(TMPDATEN("Summen_Stunden")) <> 0) Then
                        Dim STUNDENGWERT As String = TMPDATEN("Summen_Stunden")
                        Dim SUMMENGWERT As String = TMPDATEN("Summen_Gesamt")
                        Dim DLOHNGWERT As String = Math.Round(GL.GLModule.iBSDec(TMPDATEN("Summen_Gesamt")) / GL.GLModule.iBSDec(TMPDATEN("Summen_Stunden")), 2, MidpointRounding.AwayFromZero).ToString("###,###,##0.00") & " €"

                        TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
                        TMPDATEN("Verbindung") = "Daten"
                        TMPDATEN("Gruppe") = "262"
                        TMPDATEN("Summen_Stunden") = STUNDENGWERT
                        TMPDATEN("Summen_Gesamt") = SUMMENGWERT
                        TMPDATEN("Summen_DLohn") = DLOHNGWERT
                        LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)
                        GesamtSumme = GL.GLModule.iBSDec(SUMMENGWERT)
                    End If
                Next
            Catch ex As Exception
                ' A failure here ends the method, so nothing is printed.
                Dim myST As New StackTrace()
                Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
                Exit Sub
            Finally
            End Try
            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("Gruppe") = "290"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)


            TMPDATEN = LLDRUCK.Tables("DATEN").NewRow
            TMPDATEN("Verbindung") = "Daten"
            TMPDATEN("Gruppe") = "295"
            LLDRUCK.Tables("DATEN").Rows.Add(TMPDATEN)
        End If

        ' Header totals come from GesamtSumme and the mwst_satz value held at this point. Example:
        ' 1.000,00 net at 19 gives VAT 190,00 and gross 1.190,00. Summe_MWST is gross minus net,
        ' so it equals the rounded VAT amount.
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_Netto") = GesamtSumme.ToString("###,###,##0.00") & " €"
        Dim BRUTTOOHNEMWST As Decimal
        Dim BRUTTOMITMWST As Decimal
        BRUTTOOHNEMWST = GesamtSumme
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_Brutto") = (GesamtSumme + _
                                                                (Math.Round((GesamtSumme * mwst_satz) / 100, 2, MidpointRounding.AwayFromZero))).ToString("###,###,##0.00") & " €"
        BRUTTOMITMWST = (GesamtSumme + _
                         (Math.Round((GesamtSumme * mwst_satz) / 100, 2, MidpointRounding.AwayFromZero)))
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_MWST") = (BRUTTOMITMWST - BRUTTOOHNEMWST).ToString("###,###,##0.00") & " €"
        LLDRUCK.Tables("KOPF").Rows(0).Item("Summe_MWST_Prozent") = mwst_satz.ToString("##0.00") & " %"

        '-----------------------------------------------------------------------------------
        'Druck ausgeben

        Dim DPATH As String = ""
        Try
            ' PDF takes precedence over preview; with neither checked, the standard printer is
            ' used.
            Dim Ausgabeformat As GL.LLAufruf.CLSAusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.StandardDrucker
            If CB_PDF.Checked Then
                Ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.PDF
            ElseIf CB_VOR.Checked Then
                Ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.VORSCHAU
            Else
                Ausgabeformat = GL.LLAufruf.CLSAusgabeFormat.StandardDrucker
            End If


            'DRUCKVORLAGENOEFFNEN
            GL.iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            ' The template path is DRUCKVORLAGEN, the chosen name and '.LST'. The same folder is
            ' stored in GLDLLVar.PfadLLVorlagen.
            Dim LLName As String
            LLName = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"
            'Führt einen Ausdruck aus
            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then
                ' Without a project folder, or with CB_BA unchecked, output goes to a fixed
                ' per-user file in TMPDIR, so each run overwrites the previous one. An existing
                ' file is deleted first.
                DPATH = TMPDIR & "KABUR220_" & BENUTZER & ".PDF"
                If System.IO.File.Exists(DPATH) Then
                    Try
                        System.IO.File.Delete(DPATH)
                    Catch ex As Exception
                        ' If that delete fails, running processes that have a main window are
                        ' matched against 'acrord32' and the configured PDFVIEWER and
                        ' PDFVIEWER_USER strings. The test checks whether the process name occurs
                        ' inside the configured string, not the reverse.
                        For Each LLP As Process In Process.GetProcesses
                            If LLP.MainWindowHandle <> IntPtr.Zero Then
                                If LLP.ProcessName.ToLower.IndexOf("acrord32") >= 0 Or _
                                   PDFVIEWER.ToLower.IndexOf(LLP.ProcessName.ToLower) >= 0 Or
                                   PDFVIEWER_USER.ToLower.IndexOf(LLP.ProcessName.ToLower) >= 0 Then

                                    ' ASKText is rebuilt from empty for each dialog, and
                                    ' DollarStatus is cleared before ASK, so the value read
                                    ' afterwards comes from this dialog.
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
                                    If DollarStatus = 1 Then
                                        ' Only when DollarStatus is 1 is the matching process
                                        ' killed. The half-second pause lets it release the file
                                        ' before the retry below; any other answer leaves the
                                        ' method.
                                        LLP.Kill()
                                        System.Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                    End Try
                    Try

                        ' This second delete attempt runs in every case, including when no
                        ' matching process was found. If it fails again, the user is told and the
                        ' method ends.
                        System.IO.File.Delete(DPATH)
                    Catch ex1 As Exception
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
                ' Project-folder path: year, month, day, hour and minute, with each value below 10
                ' padded with a leading 0 (7 becomes '07'), joined as year_MM_DD__HH_mm. No
                ' extension is added.
                Dim ATEMP As Integer = 0
                Dim STMP As String
                STMP = System.DateTime.Now.Month
                ATEMP = STMP.Length
                If ATEMP = 1 Then STMP = 0 & STMP
                Dim STMP1 As String
                STMP1 = System.DateTime.Now.Day
                ATEMP = STMP1.Length
                If ATEMP = 1 Then STMP1 = 0 & STMP1
                Dim STMP2 As String
                STMP2 = System.DateTime.Now.Hour
                ATEMP = STMP2.Length
                If ATEMP = 1 Then STMP2 = 0 & STMP2
                Dim STMP3 As String
                STMP3 = System.DateTime.Now.Minute
                ATEMP = STMP3.Length
                If ATEMP = 1 Then STMP3 = 0 & STMP3


                Dim FILENAME As String
                FILENAME = System.DateTime.Now.Year & "_" & STMP & "_" & STMP1 & "__" & STMP2 & "_" & STMP3
                ' The file name also carries BENUTZER in brackets, so two runs by the same user
                ' within the same minute yield the same path.
                DPATH = BAUAKTE_PROJEKT & "\" & FILENAME & "_Zuschlagsfaktoren_" & "[" & BENUTZER & "]"
                ' The project folder is created when missing, so the output call has a directory
                ' to write into.
                If System.IO.Directory.Exists(BAUAKTE_PROJEKT) = False Then
                    System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If
            End If

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()
            ' With LLDesignerAufrufen set, the template is opened through L_LLDESIGNER instead of
            ' printing. The method then returns at once, skipping the status reset and the range
            ' reset at the end.
            If LLDesignerAufrufen Then
                L_LLDESIGNER("", LLName)
                Exit Sub
            Else
                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Me.Refresh()
                Dim Aufruf As New GL.LLAufruf
                ' Starten receives the DataSet, the master table name 'KOPF', the output format
                ' and DPATH. A False result shows an error dialog that includes the path, and no
                ' Word prompt follows.
                If Aufruf.Starten(GL.iBSVariable.GLDLLVar.LL_LicensingInfo, GL.iBSVariable.GLDLLVar.Benutzer, LLName, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables, Ausgabeformat, DPATH) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(ASKText, "T1", "(Eventuell ist auch kein Standarddrucker definiert!?)")
                    PutItemID(ASKText, "T2", DPATH)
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

                    ' After a successful PDF run, and only when WORD_Aufruf is set, the user is
                    ' asked about Word. The Word branch runs only when DollarStatus comes back as
                    ' 2.
                    If CB_PDF.Checked And WORD_Aufruf Then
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
                                ' The project-folder path has no extension, so '.pdf' is appended
                                ' for Word. The TMPDIR path already ends in '.PDF' and is passed
                                ' as is, in quotes so that spaces survive.
                                If (DPATH.ToLower.IndexOf(".pdf") < 0) Then
                                    Process.Start("WINWORD.EXE", """" & DPATH & ".pdf""")
                                Else
                                    Process.Start("WINWORD.EXE", """" & DPATH & """")
                                End If
                            Catch ex As Exception
                                Dim myST As New StackTrace()
                                Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
                            End Try
                        End If
                    End If
                End If


            End If
            iBS_SetStatusText("")
            Me.Refresh()

        Catch ex As Exception
            Dim myST As New StackTrace()
            Dim neuerFehler As New GL.Fehlermeldung(myST, ex, False, "")
        End Try

        ' CB_PROSUM is checked again after every run that gets this far, whatever the user had
        ' chosen.
        CB_PROSUM.Checked = True

        ' A number range (SB_NRVON and SB_NRBIS both above 0) or marked positions are cleared
        ' after printing, and L_ANZ is then called with 'ZZZZZZZZZZ'. Early exits above skip this
        ' reset.
        If (SB_NRVON.Value > 0 And SB_NRBIS.Value > 0) Or (AnzahlMarkierterPositionen > 0) Then

            SB_NRVON.Value = 0
            SB_NRBIS.Value = 0
            AnzahlMarkierterPositionen = 0
            Dim TMPDUMMY As String = ""
            Call L_ANZ(TMPDUMMY, "ZZZZZZZZZZ")
        End If

    End Sub
#End Region

End Class
