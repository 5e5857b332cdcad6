' Builds the print data for measurement sheets, one sheet at a time. The active KABMEK sheets in
' the chosen sheet range are read first. For each sheet, its KABMED lines are read in OZ and
' address order and turned into rows of the LLDRUCK POSITION table: per OZ a header row, one row
' per line through L_GR205 or L_GR210, and a quantity row whose amount is priced from KABPOS and
' added to the sheet total. A per-sheet helper table, dtZUSA, collects one line per priced OZ and
' is then written out as a summary block with its own total. Form-level state (verteiler_nr,
' Gesamtsumme, GSOptional, EPOptional, dtKABPOS, KOPF) is shared between these steps, so their
' order inside the loop matters; after the last sheet L_AUSGABE runs and the run either stays open
' or ends through L_ENDE.
Imports System.Data.Odbc
Imports System.IO
Imports GL
Partial Public Class KAL370
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "Deklarationen"
#End Region

#Region "Events"
    ''' <summary>
    ''' Runs the whole print preparation for the sheet range H_BLVON to H_BLBIS. It stops early,
    ''' with a message, when no active sheet is found or the print template file is missing. Any
    ''' exception while a sheet is processed shows an error, resets the print state and leaves
    ''' without calling L_AUSGABE.
    ''' </summary>
    Public Sub L_EINZELBLATT()


        ' This command only selects the sheets; each sheet's lines are read later with a separate
        ' command per sheet.
        Dim cmdVON As New OdbcCommand

        cmdVON.Parameters.Clear()
        Try
            ' Every query here runs on the shared connection cnnPGMKAIBS, which must already be
            ' open or openable by the data adapters.
            cmdVON.Connection = cnnPGMKAIBS

            ' ODBC binds the ? placeholders by position, not by name. The parameters must
            ' therefore be added in exactly this order: company, project, sheet from, sheet to,
            ' active flag. The two "BLATT" names being the same has no effect.
            cmdVON.CommandText = "SELECT * FROM KABMEK WHERE FIRMA = ? AND PROJEKT = ? AND BLATT >= ? AND BLATT <= ? AND AKTIV_KZ = ? ORDER BY BLATT ASC"
            cmdVON.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
            cmdVON.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
            ' Sheet bounds are compared as character values, so the range follows string ordering
            ' of the BLATT column rather than numeric order.
            cmdVON.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = H_BLVON.Value
            cmdVON.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = H_BLBIS.Value
            ' The fifth placeholder, AKTIV_KZ, is handed to DBZugriff.MacheCmdParameterBool with
            ' True, so only sheets flagged active are selected.
            DBZugriff.MacheCmdParameterBool(cmdVON, "AKTIV_KZ", True)

            cmdVON.CommandType = CommandType.Text
            daKABMEK.SelectCommand = cmdVON

            ' A fresh table is used on every run so rows from an earlier print never mix with this
            ' one.
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            If dtKABMEK.Rows.Count = 0 Then
                ' When no sheet matches, the message text is built item by item in ASKText (one
                ' text line, one OK button, the rest empty) and shown by ASK, and the method
                ' leaves before any print state is touched.
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Aufmaßblätter im Von/Bis Bereich gefunden!")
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
                PutItemID(ASKText, "BI", "F") 'IconTyp F=Frage W=Warnung I=Information
                DollarStatus = 0
                ASK()
                Exit Sub
            End If

        Catch ex As Exception
            ' Creating Fehlermeldung with the stack trace and exception reports the failure; the
            ' method then leaves without printing anything.
            Dim st As New StackTrace
            Dim fm As New Fehlermeldung(st, ex, False, "")
            Exit Sub
        Finally
            ' The Finally block also runs when Exit Sub is taken inside the Try, so the select
            ' command is disposed on every path.
            If IsNothing(cmdVON) = False Then cmdVON.Dispose()
        End Try


        ' The template selection holds the file name before a "-->" separator. For example,
        ' "MUSTER-->Beschreibung" yields "MUSTER", giving DRUCKVORLAGEN\MUSTER.LST. Text without
        ' the separator is used whole.
        Dim DruckvorlagenBlattNr() As String = DD_DV.Value.Split(New String() {"-->"}, StringSplitOptions.None)
        Dim DruckPfadundDateiname As String = DRUCKVORLAGEN & "\" & DruckvorlagenBlattNr(0) & ".LST"

        Dim OZ_Von As String = ""
        Dim OZ_Bis As String = ""

        Dim rs As String = ""
        ' KAS113_RSHIFT assembles the OZ lower bound in OZ_Von from the five level fields, the
        ' position and the index of the "from" inputs. rs is then cleared so the second call
        ' starts from the same empty value as the first.
        KAS113_RSHIFT(OZ_Von, rs, ST5_VON.Value, ST4_VON.Value, ST3_VON.Value, ST2_VON.Value, ST1_VON.Value, POS_VON.Value, IND_VON.Value)
        rs = ""
        KAS113_RSHIFT(OZ_Bis, rs, ST5_BIS.Value, ST4_BIS.Value, ST3_BIS.Value, ST2_BIS.Value, ST1_BIS.Value, POS_BIS.Value, IND_BIS.Value)


        ' An empty lower bound is replaced by a blank-level OZ string, so the OZ filter then
        ' starts at the lowest possible OZ.
        If OZ_Von = "" Then
            OZ_Von = "   :   :   :   :   :        :zzz"
        End If
        ' An empty or all-blank upper bound is replaced by an all-"z" string, which sorts above
        ' any normal OZ. Both bounds are only used when the full address range is selected further
        ' down.
        If OZ_Bis = "" Or OZ_Bis = "   :   :   :   :   :        :   " Then
            OZ_Bis = "zzz:zzz:zzz:zzz:zzz:zzzzzzzz:zzz"

        End If

        ' The template file is checked only after the sheets are known to exist. Its message shows
        ' the whole selection text, including the part after "-->".
        If System.IO.File.Exists(DruckPfadundDateiname) = False Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Druckvorlagendatei '" & DD_DV.Value & "' ist nicht vorhanden!")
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
            PutItemID(ASKText, "BI", "F") 'IconTyp F=Frage W=Warnung I=Information
            DollarStatus = 0
            ASK()
            Exit Sub
        End If


        Dim datenverlust As Boolean = False

        ' drucken_aktiv marks the run as active and AnzahlHinweise starts at zero; both are
        ' form-level, and the error paths and the CB_ENDE branch reset drucken_aktiv to False.
        drucken_aktiv = True
        AnzahlHinweise = 0

        ' L_DEF_TAB runs once before the sheet loop, while L_DEF_KOP runs once per sheet inside
        ' it.
        L_DEF_TAB()

        MyBase.iBS_SetStatusText("Drucken der Mengenermittlung aktiv...")
        F7.Text = "F7: Abbrechen"
        Cursor.Current = Cursors.WaitCursor

        ' Hilfstabelle ZUSA für die jeweilige Zusammenfassung
        dtZUSA = New DataTable("ZUSA")
        ' All summary columns hold preformatted strings. Amounts are parsed back with iBSDec when
        ' the summary lines are priced, so the text format written here decides what is read back.
        dtZUSA.Columns.Add("DOZ", GetType(String))
        dtZUSA.Columns.Add("BEZ", GetType(String))
        dtZUSA.Columns.Add("MEN", GetType(String))
        dtZUSA.Columns.Add("DIM", GetType(String))
        dtZUSA.Columns.Add("EP_", GetType(String))
        dtZUSA.Columns.Add("GP_", GetType(String))
        dtZUSA.Columns.Add("VME", GetType(String))
        dtZUSA.Columns.Add("LME", GetType(String))

        ' The progress display is started with one step per selected sheet, and each loop pass
        ' advances it by one.
        L_PB_ANZ("EIN", dtKABMEK.Rows.Count)

        For KABMEK As Integer = 0 To dtKABMEK.Rows.Count - 1

            UPB.PerformStep()

            ' The summary table is created once but emptied per sheet, so each sheet's summary
            ' block lists only that sheet's OZs.
            dtZUSA.Clear()

            ' The trimmed sheet number is stored in Verbindung, and every POSITION row of this
            ' sheet carries it to link the row to its sheet.
            Verbindung = iBSStr(dtKABMEK.Rows(KABMEK)("BLATT")).Trim


            ' initialisieren
            verteiler_nr = 1

            ' Gesamtsumme restarts at zero for each sheet; it is also zeroed again after the sum
            ' row is written.
            Gesamtsumme = 0

            Blatt_Nr_Aktuell_bei_Einzelblatt = iBSStr(dtKABMEK.Rows(KABMEK)("BLATT")).Trim
            Blatt_T1_Aktuell_bei_Einzelblatt = iBSStr(dtKABMEK.Rows(KABMEK)("TEXT_01")).Trim

            L_DEF_KOP()

            ' verteiler_nr restarts at 1 per sheet and is shown in the F8 caption.
            F8.Text = "F8: OK [" & verteiler_nr & "]"

            ' One command per sheet; the Finally at the end of this Try disposes it even when an
            ' error leaves the loop.
            Dim cmdADR As New OdbcCommand
            cmdADR.Parameters.Clear()
            Try

                ' Aufmaßblatt-Zeile lesen
                ' 29.09.2015

                If ADR_VON.Value = "0001A0" And ADR_BIS.Value = "9999Z0" Then
                    ' When the address range is exactly the literal pair "0001A0" to "9999Z0",
                    ' lines are limited by OZ instead of by address. Any other address range
                    ' ignores the OZ bounds entirely.
                    cmdADR.Connection = cnnPGMKAIBS
                    cmdADR.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ? AND OZ >= ? AND OZ <= ? ORDER BY OZ ASC, ADRESSE ASC"
                    cmdADR.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdADR.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdADR.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(dtKABMEK.Rows(KABMEK)("BLATT")).Trim
                    ' The OZ bounds are added fourth and fifth to match the two OZ placeholders;
                    ' the optional filter parameter must come after them.
                    cmdADR.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_Von
                    cmdADR.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = OZ_Bis
                    'QuickScan verwenden:
                    If FILTER.Value <> "" Then cmdADR.CommandText = cmdADR.CommandText.Replace(" ORDER BY", " AND EXISTS (SELECT 1 FROM KABMEK WHERE KABMEK.FIRMA = KABMED.FIRMA AND KABMEK.PROJEKT = KABMED.PROJEKT AND KABMEK.BLATT = KABMED.BLATT AND KABMEK.TEXT_01 LIKE ?) ORDER BY")
                    ' The filter clause is spliced in just before ORDER BY, so its ? is the last
                    ' placeholder, and its parameter is added last to keep the positional binding
                    ' in step. The value is wrapped in % for a contains-match on the sheet text
                    ' TEXT_01.
                    If FILTER.Value <> "" Then cmdADR.Parameters.Add("TEXT_01", Odbc.OdbcType.Char).Value = "%" & FILTER.Value & "%"
                    cmdADR.CommandType = CommandType.Text

                    daKABMED.SelectCommand = cmdADR
                    dtKABMED = New DataTable
                    daKABMED.Fill(dtKABMED)
                Else
                    ' Address-range branch: identical to the OZ branch except that ADRESSE
                    ' replaces OZ in the bounds, while ordering stays by OZ and then address.
                    cmdADR.Connection = cnnPGMKAIBS
                    cmdADR.CommandText = "SELECT * FROM KABMED WHERE FIRMA = ? AND PROJEKT = ? AND BLATT = ?  AND ADRESSE >= ? AND ADRESSE <= ? ORDER BY OZ ASC, ADRESSE ASC"
                    cmdADR.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                    cmdADR.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                    cmdADR.Parameters.Add("BLATT", Odbc.OdbcType.Char).Value = iBSStr(dtKABMEK.Rows(KABMEK)("BLATT")).Trim
                    cmdADR.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = ADR_VON.Value
                    cmdADR.Parameters.Add("ADRESSE", Odbc.OdbcType.Char).Value = ADR_BIS.Value
                    'QuickScan verwenden:
                    If FILTER.Value <> "" Then cmdADR.CommandText = cmdADR.CommandText.Replace(" ORDER BY", " AND EXISTS (SELECT 1 FROM KABMEK WHERE KABMEK.FIRMA = KABMED.FIRMA AND KABMEK.PROJEKT = KABMED.PROJEKT AND KABMEK.BLATT = KABMED.BLATT AND KABMEK.TEXT_01 LIKE ?) ORDER BY")
                    If FILTER.Value <> "" Then cmdADR.Parameters.Add("TEXT_01", Odbc.OdbcType.Char).Value = "%" & FILTER.Value & "%"
                    cmdADR.CommandType = CommandType.Text

                    daKABMED.SelectCommand = cmdADR
                    dtKABMED = New DataTable
                    daKABMED.Fill(dtKABMED)

                End If

                ' ZUSammenfassung MENGE (Summe Kurztext)
                GSOptional = 0
                If dtKABMED.Rows.Count > 0 Then
                    ' The first four characters of the address identify the sheet part; a trimmed
                    ' address shorter than four characters throws here, and the surrounding Catch
                    ' then ends the run.
                    Dim akt_pos As String = iBSStr(dtKABMED.Rows(0)("ADRESSE")).Trim.Substring(0, 4)
                    Dim oz_alt As String = ""
                    Dim kurztext_alt As String = ""
                    Dim PosMenge As Decimal = 0
                    Dim PosME As String = ""
                    ' This row is only a placeholder; every output below creates its own new row
                    ' before filling it.
                    Dim drPOS As DataRow = LLDRUCK.Tables("POSITION").NewRow

                    ' Rows arrive sorted by OZ, then by address. The loop treats every change of
                    ' OZ as the end of one group and the start of the next, so the ORDER BY is
                    ' required for correct grouping.
                    For i As Integer = 0 To dtKABMED.Rows.Count - 1

                        ' oz_alt starts empty, so the first line normally takes the new-OZ branch
                        ' and opens the first group.
                        If oz_alt = iBSStr(dtKABMED.Rows(i)("OZ")) Then

                            ' Gleiche OZ
                            If CB_1BL.Checked Then
                                ' neues Aufmaßblatt > drucke dessen Gesamtsumme PosMenge:
                                If akt_pos = iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim.Substring(0, 4) Then
                                    ' innerhalb eines Aufmaßblattes > alles O.K.
                                Else
                                    ' g.OZ,, aber neues Aufmaßblatt > Zwischensumme ausgeben, lesen der kopfdaten für OZ
                                    drPOS = LLDRUCK.Tables("POSITION").NewRow

                                    ' Closes the quantity of the previous sheet part within the
                                    ' same OZ: a quantity row with only the amount and unit, not
                                    ' the OZ or short text. PosMenge is then reset, so the next
                                    ' part is counted from zero.
                                    drPOS("GRUPPE") = "290"
                                    drPOS("Verbindung") = Verbindung
                                    drPOS("Verteiler") = verteiler_nr

                                    drPOS("MENGE") = PosMenge.ToString("###,###,##0.000")
                                    drPOS("ME") = PosME
                                    LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

                                    L_GR999()

                                    Dim oz_kud As String = ""
                                    Dim me_kud As String = ""
                                    Dim kt_kud As String = ""
                                    Dim ep_kud As String = ""
                                    ' L_LESE_OZ is called with the current OZ, and the values it
                                    ' leaves in oz_kud, me_kud, kt_kud and ep_kud fill a repeated
                                    ' OZ header for the new sheet part.
                                    L_LESE_OZ(oz_alt, oz_kud, me_kud, kt_kud, ep_kud)


                                    drPOS = LLDRUCK.Tables("POSITION").NewRow
                                    drPOS("GRUPPE") = "100"
                                    drPOS("Verbindung") = Verbindung
                                    drPOS("Verteiler") = verteiler_nr
                                    drPOS("OZ") = oz_kud
                                    drPOS("KURZTEXT") = kt_kud
                                    drPOS("ME") = me_kud
                                    drPOS("EP") = ep_kud
                                    ' akt_pos is moved to the new four-character part before it is
                                    ' printed, so the label names the part that starts here.
                                    akt_pos = iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim.Substring(0, 4)
                                    drPOS("Aufmassblatt_REB") = "Aufmaßblatt: " & akt_pos 'AufmaßblattNummerAktuell


                                    LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

                                    akt_pos = iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim.Substring(0, 4)
                                    PosMenge = 0

                                End If
                            End If

                            ' Lines flagged "*" are text lines printed through L_GR205 with their
                            ' KOM value. All other flags print through L_GR210 with the formatted
                            ' measurement values.
                            If iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "*" Then 'zur zusammenfassung nur normale P AP negativ nicht betrachten ""
                                L_GR205(iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("BLATT")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("KZ")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("KOM")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("KTR")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("GRAFIK")).Trim)
                            Else
                                ' With NaKo23 = 2, result and subtotal are shown with two
                                ' decimals, otherwise with three. For example, 1234.5678 becomes
                                ' 1,234.57 or 1,234.568, with separators following the current
                                ' culture; the other values always keep three decimals.
                                Dim dblabrunden3 As String = iBSDec(dtKABMED.Rows(i)("ERG")).ToString("###,###,##0.000")
                                If NaKo23 = 2 Then dblabrunden3 = iBSDec(dtKABMED.Rows(i)("ERG")).ToString("###,###,##0.00")
                                Dim dblabrunden4 As String = iBSDec(dtKABMED.Rows(i)("ZSU")).ToString("###,###,##0.000")
                                If NaKo23 = 2 Then dblabrunden4 = iBSDec(dtKABMED.Rows(i)("ZSU")).ToString("###,###,##0.00")

                                L_GR210(iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim,
                                iBSStr(dtKABMED.Rows(i)("BLATT")).Trim,
                                iBSStr(dtKABMED.Rows(i)("KZ")).Trim,
                                iBSStr(dtKABMED.Rows(i)("FORMEL")).Trim,
                                iBSStr(dtKABMED.Rows(i)("KOMMENTAR")).Trim,
                                iBSStr(dtKABMED.Rows(i)("VZ")).Trim,
                                iBSDec(dtKABMED.Rows(i)("FAKTOR")).ToString("###,###,##0.000"),
                                dblabrunden3,
                                dblabrunden4,
                                iBSDec(dtKABMED.Rows(i)("WERT1")).ToString("###,###,##0.000"),
                                iBSDec(dtKABMED.Rows(i)("WERT2")).ToString("###,###,##0.000"),
                                iBSDec(dtKABMED.Rows(i)("WERT3")).ToString("###,###,##0.000"),
                                iBSDec(dtKABMED.Rows(i)("WERT4")).ToString("###,###,##0.000"),
                                iBSDec(dtKABMED.Rows(i)("WERT5")).ToString("###,###,##0.000"),
                                iBSStr(dtKABMED.Rows(i)("RZ1")).Trim,
                                iBSStr(dtKABMED.Rows(i)("RZ2")).Trim,
                                iBSStr(dtKABMED.Rows(i)("RZ3")).Trim,
                                iBSStr(dtKABMED.Rows(i)("RZ4")).Trim,
                                iBSStr(dtKABMED.Rows(i)("RZ5")).Trim,
                               iBSStr(dtKABMED.Rows(i)("TERM")).Trim,
                                iBSStr(dtKABMED.Rows(i)("KTR")).Trim, iBSStr(dtKABMED.Rows(i)("GRAFIK")).Trim)
                            End If

                            ' Quantity rule for a continuing OZ: "H" and "*" lines add nothing.
                            ' For formula 54 only "Z" lines add their ZSU; every other formula
                            ' adds ERG. For example, ERG values 2.5 with flag "", 10 with "H" and
                            ' 1.25 with "" give PosMenge 3.75.
                            If iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "*" Then
                                ' nichts
                            Else
                                If iBSInt(dtKABMED.Rows(i)("FORMEL")) = 54 Then
                                    If iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "Z" Then
                                        PosMenge = PosMenge + iBSDec(dtKABMED.Rows(i)("ZSU"))
                                    End If
                                Else
                                    PosMenge = PosMenge + iBSDec(dtKABMED.Rows(i)("ERG"))
                                End If
                            End If
                            ' LetzteAdresse is updated only for lines that continue an OZ, not for
                            ' the first line of a group.
                            LetzteAdresse = iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim
                        Else
                            ' neue OZ erkannt
                            If PosMenge <> 0 Then
                                ' Only a group with a non-zero quantity gets its closing quantity
                                ' row, its KABPOS pricing and a summary line; a group summing to
                                ' zero is skipped in all three.
                                drPOS = LLDRUCK.Tables("POSITION").NewRow
                                drPOS("GRUPPE") = "290"
                                drPOS("Verbindung") = Verbindung
                                drPOS("Verteiler") = verteiler_nr
                                drPOS("OZ") = oz_alt
                                drPOS("KURZTEXT") = kurztext_alt
                                drPOS("MENGE") = PosMenge.ToString("###,###,##0.000")
                                drPOS("ME") = PosME
                                drPOS("OZ_Aktuell_OZ") = OZ_Aktuell_OZ
                                drPOS("OZ_Aktuell_KT") = OZ_Aktuell_KT

                                drPOS("GP_Optional") = ""
                                If CB_EP.Checked Then
                                    ' The optional total price is quantity times the EPOptional
                                    ' value current at this point, rounded to cents with halves
                                    ' away from zero. For example, 2.5 × 1.01 = 2.525 becomes
                                    ' 2.53, and the rounded value is also added to GSOptional.
                                    drPOS("GP_Optional") = (Math.Round((PosMenge * EPOptional), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                                    GSOptional = GSOptional + Math.Round((PosMenge * EPOptional), 2, MidpointRounding.AwayFromZero)
                                Else
                                    drPOS("GP_Optional") = ""
                                End If

                                LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

                                Try
                                    ' The price lookup is wrapped in a Try with an empty Catch, so
                                    ' a failed lookup only drops this group's pricing and summary
                                    ' line and the sheet carries on.
                                    Using cmdPOS As New OdbcCommand
                                    cmdPOS.Parameters.Clear()

                                    cmdPOS.Connection = cnnPGMKAIBS
                                    cmdPOS.CommandText = "SELECT * FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                                    cmdPOS.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                    cmdPOS.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                    ' oz_alt is empty only when no group has been opened yet; the
                                    ' current line's OZ is then used for the lookup instead.
                                    If oz_alt = "" Then
                                        cmdPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = iBSStr(dtKABMED.Rows(i)("OZ"))
                                    Else
                                        cmdPOS.Parameters.Add("OZ", Odbc.OdbcType.Char).Value = oz_alt
                                    End If


                                    cmdPOS.CommandType = CommandType.Text

                                    daKABPOS.SelectCommand = cmdPOS
                                    dtKABPOS = New DataTable
                                    daKABPOS.Fill(dtKABPOS)

                                    ' Only the first KABPOS row is used. If no row is found, the
                                    ' group adds nothing to Gesamtsumme and gets no summary line,
                                    ' and dtKABPOS stays empty for later reads.
                                    If dtKABPOS.Rows.Count > 0 Then
                                        'GESAMTSUMME
                                        ' einfache Gesamtsumme ermitteln für einen bestimmten Verteiler.
                                        Gesamtsumme = Gesamtsumme + Math.Round((PosMenge * iBSDec(dtKABPOS.Rows(0)("EP_FAK"))), 2, MidpointRounding.AwayFromZero)


                                        ' EPOptional is kept at the looked-up price only when
                                        ' CB_EP is checked, and set to 0 otherwise.
                                        If CB_EP.Checked Then
                                            EPOptional = iBSDec(dtKABPOS.Rows(0)("EP_FAK"))
                                        Else
                                            EPOptional = 0
                                        End If


                                        'ZUSammenfassung (Summe Kurztext) POSTEN ZEILEN
                                        drZUSA = dtZUSA.NewRow
                                        ' KAS113_LSHIFT leaves the display form of the OZ in
                                        ' G_DROZ, which becomes the summary OZ unless KABPOS
                                        ' provides its own DRUCK_OZ text.
                                        KAS113_LSHIFT(dtKABPOS.Rows(0)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                                        drZUSA("DOZ") = G_DROZ

                                        If iBSStr(dtKABPOS.Rows(0)("DRUCK_OZ")).Trim <> "" Then
                                            drZUSA("DOZ") = iBSStr(dtKABPOS.Rows(0)("DRUCK_OZ")).Trim
                                        End If

                                        drZUSA("BEZ") = iBSStr(dtKABPOS.Rows(0)("TEXT")).Trim
                                        drZUSA("MEN") = PosMenge.ToString("###,###,##0.000")
                                        If NaKo23 = 2 Then
                                            drZUSA("MEN") = PosMenge.ToString("###,###,##0.00")
                                        End If

                                        drZUSA("DIM") = iBSStr(dtKABPOS.Rows(0)("DIM")).Trim
                                        ' A failure while formatting the unit price or the ordered
                                        ' quantity reports the error and ends the whole method, so
                                        ' later sheets and L_AUSGABE are skipped.
                                        Try
                                            drZUSA("EP_") = iBSDec(dtKABPOS.Rows(0)("EP_FAK")).ToString("###,###,##0.00")
                                        Catch ex As Exception
                                            Dim st As New StackTrace
                                            Dim fm As New Fehlermeldung(st, ex, False, "")
                                            Exit Sub
                                        End Try
                                        Try
                                            drZUSA("VME") = iBSDec(dtKABPOS.Rows(0)("VA_MENGE")).ToString("###,###,##0.000")
                                        Catch ex As Exception
                                            Dim st As New StackTrace
                                            Dim fm As New Fehlermeldung(st, ex, False, "")
                                            Exit Sub
                                        End Try
                                        ' A missing or invalid LV_MENGE is ignored; the summary
                                        ' line is still added, with LME left unset.
                                        Try
                                            drZUSA("LME") = iBSDec(dtKABPOS.Rows(0)("LV_MENGE")).ToString("###,###,##0.000")
                                        Catch ex As Exception

                                        End Try

                                        dtZUSA.Rows.Add(drZUSA)

                                    End If
                                    End Using

                                Catch ex As Exception

                                End Try
                            End If
                            ' With CB_1OZ checked, L_GR999 runs between OZ groups, but not before
                            ' the first one.
                            If CB_1OZ.Checked And oz_alt <> "" Then
                                L_GR999()
                            End If

                            ' The new group starts here: its OZ is remembered, its quantity is
                            ' reset, and L_LESE_OZ supplies the OZ text, unit, short text and
                            ' price for the header. The unit goes straight into PosME, which is
                            ' used later for the closing row.
                            oz_alt = iBSStr(dtKABMED.Rows(i)("OZ"))
                            PosMenge = 0
                            ' 29.09.2015
                            Dim oz_kud As String = ""
                            PosME = ""
                            Dim ep_kud As String = ""
                            Dim kt_kud As String = ""

                            L_LESE_OZ(oz_alt, oz_kud, PosME, kt_kud, ep_kud)
                            kurztext_alt = kt_kud
                            KAS113_LSHIFT(oz_alt, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, OZ_Aktuell_OZ)
                            ' The display OZ produced by KAS113_LSHIFT is written into the first
                            ' KOPF row, so the header always shows the group currently being
                            ' built.
                            LLDRUCK.Tables("KOPF").Rows(0)("Aktuelle_OZ") = OZ_Aktuell_OZ

                            drPOS = LLDRUCK.Tables("POSITION").NewRow
                            drPOS("GRUPPE") = "100"
                            drPOS("Verbindung") = Verbindung
                            drPOS("Verteiler") = verteiler_nr
                            drPOS("OZ") = oz_kud
                            drPOS("KURZTEXT") = kt_kud
                            drPOS("ME") = PosME
                            drPOS("EP") = ep_kud

                            ' With CB_EP checked, the header also shows the unit price as text
                            ' with a euro sign.
                            If CB_EP.Checked Then
                                drPOS("EP_Optional") = ep_kud & " €"
                            Else
                                drPOS("EP_Optional") = ""

                            End If
                            ' With CB_1BL checked, the header is labelled with the sheet part of
                            ' this first line, and akt_pos is set so that later part changes
                            ' within the OZ can be detected.
                            If CB_1BL.Checked Then
                                akt_pos = iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim.Substring(0, 4)
                                drPOS("Aufmassblatt_REB") = "Aufmaßblatt: " & akt_pos 'AufmaßblattNummerAktuell
                            Else
                                drPOS("Aufmassblatt_REB") = ""
                            End If

                            LLDRUCK.Tables("POSITION").Rows.Add(drPOS)

                            '*************grafiklauf
                            Try
                                ' The graphic comes from dtKABPOS as left by the latest price
                                ' lookup. Any error here, including an empty table, is swallowed,
                                ' so the group simply has no graphic row.
                                If iBSStr(dtKABPOS.Rows(0)("GRAFIK")).Trim = "" Then

                                Else
                                    drPOS = LLDRUCK.Tables("POSITION").NewRow
                                    drPOS("GRUPPE") = "150"
                                    drPOS("Verbindung") = Verbindung
                                    drPOS("Verteiler") = verteiler_nr
                                    drPOS("Grafik") = iBSStr(dtKABPOS.Rows(0)("GRAFIK").Trim)

                                    LLDRUCK.Tables("POSITION").Rows.Add(drPOS)
                                End If
                            Catch ex As Exception

                            End Try


                            ' 22.10.2012 P-Zeilen Kurztext erst bei erster Position einsetzen, wenn weitere Pos dann wieder kz frei
                            If iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "*" Then
                                ' The first line of a group is printed the same way as a
                                ' continuing line.
                                L_GR205(iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("BLATT")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("KZ")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("KOM")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("KTR")).Trim,
                                 iBSStr(dtKABMED.Rows(i)("GRAFIK")).Trim)
                            Else

                                Dim dblabrunden1 As String = iBSDec(dtKABMED.Rows(i)("ERG")).ToString("###,###,##0.000")
                                If NaKo23 = 2 Then dblabrunden1 = iBSDec(dtKABMED.Rows(i)("ERG")).ToString("###,###,##0.00")

                                Dim dblabrunden2 As String = iBSDec(dtKABMED.Rows(i)("ZSU")).ToString("###,###,##0.000")
                                If NaKo23 = 2 Then dblabrunden2 = iBSDec(dtKABMED.Rows(i)("ZSU")).ToString("###,###,##0.00")

                                L_GR210(iBSStr(dtKABMED.Rows(i)("ADRESSE")).Trim,
                                iBSStr(dtKABMED.Rows(i)("BLATT")).Trim,
                                iBSStr(dtKABMED.Rows(i)("KZ")).Trim,
                                iBSStr(dtKABMED.Rows(i)("FORMEL")).Trim,
                                iBSStr(dtKABMED.Rows(i)("KOMMENTAR")).Trim,
                                iBSStr(dtKABMED.Rows(i)("VZ")).Trim,
                                iBSDec(dtKABMED.Rows(i)("FAKTOR")).ToString("###,###,##0.000"),
                                dblabrunden1,
                                dblabrunden2,
                                iBSDec(dtKABMED.Rows(i)("WERT1")).ToString("###,###,##0.000"),
                                iBSDec(dtKABMED.Rows(i)("WERT2")).ToString("###,###,##0.000"),
                                iBSDec(dtKABMED.Rows(i)("WERT3")).ToString("###,###,##0.000"),
                                iBSDec(dtKABMED.Rows(i)("WERT4")).ToString("###,###,##0.000"),
                                iBSDec(dtKABMED.Rows(i)("WERT5")).ToString("###,###,##0.000"),
                                iBSStr(dtKABMED.Rows(i)("RZ1")).Trim,
                                iBSStr(dtKABMED.Rows(i)("RZ2")).Trim,
                                iBSStr(dtKABMED.Rows(i)("RZ3")).Trim,
                                iBSStr(dtKABMED.Rows(i)("RZ4")).Trim,
                                iBSStr(dtKABMED.Rows(i)("RZ5")).Trim,
                               iBSStr(dtKABMED.Rows(i)("TERM")).Trim,
                                iBSStr(dtKABMED.Rows(i)("KTR")).Trim, iBSStr(dtKABMED.Rows(i)("GRAFIK")).Trim)
                            End If

                            If iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "H" Or iBSStr(dtKABMED.Rows(i)("KZ")).Trim = "*" Then
                                ' nichts
                            Else
                                ' The first line of a group adds its ERG unless it is flagged "H"
                                ' or "*"; the formula 54 rule used for continuing lines is not
                                ' applied here.
                                PosMenge = PosMenge + iBSDec(dtKABMED.Rows(i)("ERG"))
                            End If
                        End If
                    Next i

                    '******************** ZUSAMMENFASSUNG letzter Posten Zeile

                    If PosMenge <> 0 Then
                        ' After the loop the last group has not been closed yet, so its quantity
                        ' row, price total and summary line are produced here in the same way,
                        ' using dtKABPOS from the latest lookup.
                        drPOS = LLDRUCK.Tables("POSITION").NewRow
                        drPOS("GRUPPE") = "290"
                        drPOS("Verbindung") = Verbindung
                        drPOS("Verteiler") = verteiler_nr
                        drPOS("OZ") = oz_alt
                        drPOS("KURZTEXT") = kurztext_alt
                        drPOS("MENGE") = PosMenge.ToString("###,###,##0.000")

                        If NaKo23 = 2 Then
                            drPOS("MENGE") = PosMenge.ToString("###,###,##0.00")
                        End If

                        drPOS("ME") = PosME
                        drPOS("OZ_AKTUELL_OZ") = OZ_Aktuell_OZ
                        drPOS("GP_Optional") = ""

                        If CB_EP.Checked Then
                            drPOS("GP_Optional") = (Math.Round((PosMenge * EPOptional), 2, MidpointRounding.AwayFromZero)).ToString("###,###,##0.00") & " €"
                            GSOptional = GSOptional + Math.Round((PosMenge * EPOptional), 2, MidpointRounding.AwayFromZero)

                        Else
                            drPOS("GP_Optional") = ""
                        End If


                        ' EP and the total below read dtKABPOS row 0 inside Try blocks with empty
                        ' Catches, so a missing price just leaves those values out.
                        Try
                            drPOS("EP") = iBSDec(dtKABPOS.Rows(0)("EP_FAK")).ToString("###,###,##0.00")
                        Catch ex As Exception
                        End Try


                        LLDRUCK.Tables("POSITION").Rows.Add(drPOS)


                        Try
                            ' Summierung über alle Posten, von OZ's, eines Aufmaßblattes für einen bestimmten Verteiler.
                            Gesamtsumme = Gesamtsumme + Math.Round((PosMenge * iBSDec(dtKABPOS.Rows(0)("EP_FAK"))), 2, MidpointRounding.AwayFromZero)
                        Catch ex As Exception

                        End Try

                        'ZUSammenfassung (Summe Kurztext) POSTEN ZEILEN
                        drZUSA = dtZUSA.NewRow
                        ' The summary line for the last group takes its short text and unit from
                        ' the group's header values rather than from KABPOS; VME and LME are not
                        ' filled.
                        KAS113_LSHIFT(oz_alt, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                        drZUSA("DOZ") = G_DROZ
                        drZUSA("BEZ") = kurztext_alt
                        drZUSA("MEN") = PosMenge.ToString("###,###,##0.000")
                        If NaKo23 = 2 Then
                            drZUSA("MEN") = PosMenge.ToString("###,###,##0.00")
                        End If

                        drZUSA("DIM") = PosME
                        Try
                            drZUSA("EP_") = iBSDec(dtKABPOS.Rows(0)("EP_FAK")).ToString("###,###,##0.00")
                        Catch ex As Exception
                        End Try
                        dtZUSA.Rows.Add(drZUSA)

                    End If

                End If

                ' The sum row carries the sheet's accumulated Gesamtsumme with two decimals. It is
                ' written even when the sheet had no lines, and then shows 0.00.
                Dim drSumme As DataRow = LLDRUCK.Tables("POSITION").NewRow
                drSumme("GRUPPE") = "450"
                drSumme("Verbindung") = Verbindung
                drSumme("Verteiler") = verteiler_nr

                drSumme("GP") = Gesamtsumme.ToString("###,###,##0.00")


                LLDRUCK.Tables("POSITION").Rows.Add(drSumme)


                ' GS_Optional is written to the last row of KOPF, so it belongs to the row that is
                ' last in that table when this sheet ends.
                Dim icount As Integer = LLDRUCK.Tables("KOPF").Rows.Count - 1
                LLDRUCK.Tables("KOPF").Rows(icount)("GS_Optional") = GSOptional.ToString("###,###,##0.00")

                ' Both totals are reset and verteiler_nr is increased before the summary block. As
                ' a result, for the first sheet the position rows carry 1 and its summary rows
                ' carry 2.
                Gesamtsumme = 0
                GSOptional = 0
                verteiler_nr = verteiler_nr + 1

                L_GR999()


                'Other ZUSA
                Dim drOther As DataRow = LLDRUCK.Tables("POSITION").NewRow
                ' This row opens the summary block and holds only the grouping and linking values.
                drOther("GRUPPE") = "400"
                drOther("Verbindung") = Verbindung
                drOther("Verteiler") = verteiler_nr

                LLDRUCK.Tables("POSITION").Rows.Add(drOther)
                Dim OtherMenge As Decimal = 0
                For Each diaDr As DataRow In dtZUSA.Rows

                    Dim linienDR As DataRow

                    ' One summary row per priced OZ. KURZTEXT keeps the full text, while
                    ' KURZTEXT_40 is cut to 40 characters first and then has its line breaks
                    ' replaced by spaces.
                    linienDR = LLDRUCK.Tables("POSITION").NewRow
                    linienDR = LLDRUCK.Tables("POSITION").NewRow
                    linienDR("GRUPPE") = "410"
                    linienDR("Verbindung") = Verbindung
                    linienDR("Verteiler") = verteiler_nr
                    linienDR("OZ") = diaDr("DOZ")
                    linienDR("KURZTEXT") = diaDr("BEZ")
                    If diaDr("BEZ").Length > 40 Then
                        linienDR("KURZTEXT_40") = diaDr("BEZ").Substring(0, 40).Replace(vbCrLf, " ")
                    Else
                        linienDR("KURZTEXT_40") = diaDr("BEZ").Replace(vbCrLf, " ")
                    End If

                    linienDR("MENGE") = diaDr("MEN")
                    linienDR("ME") = diaDr("DIM")
                    linienDR("EP") = diaDr("EP_")
                    ' The line price is parsed back from the formatted strings and rounded to
                    ' cents, halves away from zero. For example, quantity 3.750 and price 12.34
                    ' give 46.275, which becomes 46.28.
                    linienDR("GP") = Math.Round(iBSDec(diaDr("MEN")) * iBSDec(diaDr("EP_")), 2, MidpointRounding.AwayFromZero) 'wurde bevor gerundet und dann addiert
                    linienDR("MENGE_Bisher") = ""
                    linienDR("MENGE_Neu") = ""
                    linienDR("MENGE_LV") = iBSDec(diaDr("LME")).ToString("###,###,##0.000")
                    LLDRUCK.Tables("POSITION").Rows.Add(linienDR)
                    ' The block total adds up the already rounded line prices, so it can differ
                    ' from rounding the unrounded sum.
                    OtherMenge = OtherMenge + iBSDec(linienDR("GP"))

                Next
                Dim otherdr As DataRow = LLDRUCK.Tables("POSITION").NewRow
                otherdr = LLDRUCK.Tables("POSITION").NewRow
                ' The closing row of the summary block carries the sum of all summary line prices
                ' for this sheet.
                otherdr("GRUPPE") = "415"
                otherdr("Verbindung") = Verbindung
                otherdr("Verteiler") = verteiler_nr
                otherdr("GP") = OtherMenge.ToString("###,###,##0.00")

                LLDRUCK.Tables("POSITION").Rows.Add(otherdr)

            Catch ex As Exception
                ' Any error on a sheet reports it, sets the F7 caption back to "F7: Ende", clears
                ' drucken_aktiv, switches off the progress display, restores the cursor and
                ' leaves, so the remaining sheets and L_AUSGABE are skipped.
                Dim st As New StackTrace
                Dim fm As New Fehlermeldung(st, ex, False, "")
                F7.Text = "F7: Ende"
                drucken_aktiv = False
                L_PB_ANZ("AUS", 0)
                Cursor.Current = Cursors.Default
                Exit Sub
            Finally
                ' Runs after each sheet, on success and on error alike, so each sheet's command is
                ' released before the next one is created.
                If IsNothing(cmdADR) = False Then cmdADR.Dispose()
            End Try

        Next KABMEK

        ' The progress display is switched off before output starts.
        L_PB_ANZ("AUS", 0)

        ' Datenaufbereitung Ende
        ' ***********************************************************************************
        L_AUSGABE()
        ' With CB_ENDE checked, the form returns to its idle state after output. Otherwise L_ENDE
        ' is called, but only when LLDesignerAufrufen is False.
        If CB_ENDE.Checked Then
            F7.Text = "F7: Ende"
            drucken_aktiv = False
            L_PB_ANZ("AUS", 0)
            Cursor.Current = Cursors.Default
        Else
            If LLDesignerAufrufen = False Then
                L_ENDE()
            End If
        End If


    End Sub
#End Region

#Region "Subs"
#End Region

#Region "Functions"
#End Region

End Class
