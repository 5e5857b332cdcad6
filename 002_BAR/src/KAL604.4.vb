' Builds the print data for a device list of one project and hands it to the List & Label
' reporting module. L_DRUCKEN first sets up a DataSet with one header table (KOPF) and one detail
' table (DATEN), joined through the column Verbindung. It fills the header from the loaded project
' row and a client address lookup. It then reads the project's KABEKT rows, filtered by the type
' letters in StammdatenArten, and turns each distinct device into a detail row. Each detail row
' draws on the device master data (KASGER) and the position and part data (KABPOS, KABTL),
' followed by one totals row. Finally it picks the output mode and target file, and either opens
' the designer or starts the print, using dialogs and early exits when data is missing.
Imports GL

Partial Public Class KAL604
    Inherits CYLARIA.ENTW.iBS.iBSForm
    ''' <summary>
    ''' Target file path for the current print; cleared before each run, set by one of the two
    ''' file-name branches, and passed to LLAufruf.Starten.
    ''' </summary>
    Private baName As String

#Region " Drucken "
    ''' <summary>
    ''' Any missing data ends the method through an ASK dialog, so a partial list is never handed to
    ''' the reporting module. A missing device also closes the form, while a missing position only
    ''' leaves the method.
    ''' </summary>
    Private Sub L_DRUCKEN()
        '******************************************************************************************************
        '* Aktion : Übergabe der Daten an das Reportingmodul
        '*
        '* Extras :
        '*
        '******************************************************************************************************

        Dim drNeu As DataRow

        ' Used only for the client address lookup and disposed in that block's Finally.
        Dim cmdDB As New Odbc.OdbcCommand
        Dim lFirmaLen As Integer
        ' Ten slots for the ten placeholders of the ART IN list in the KABEKT query; each one must
        ' hold a value because every placeholder is bound.
        Dim Gruppe01 As String
        Dim Gruppe02 As String
        Dim Gruppe03 As String
        Dim Gruppe04 As String
        Dim Gruppe05 As String
        Dim Gruppe06 As String
        Dim Gruppe07 As String
        Dim Gruppe08 As String
        Dim Gruppe09 As String
        Dim Gruppe10 As String

        Dim cmdAbgleich As Odbc.OdbcCommand

        ' Running totals over all printed device rows; they end up in the totals row and in the
        ' header's Summe columns.
        Dim decPosSummeGewicht As Decimal
        Dim decPosSummeAfa As Decimal
        Dim decPosSummeRep As Decimal

        ' Combined factor for one row, rounded to six decimals before it is used in Spalte_07.
        Dim decPosAfa As Decimal

        ' decPdm and decLei come from the KABTL row, decPdz, decKof and decIntern from the KABEKT
        ' row; decLei and decKof are forced to 1 when zero.
        Dim decPdm As Decimal
        Dim decPdz As Decimal
        Dim decLei As Decimal
        Dim decKof As Decimal
        Dim decIntern As Decimal
        Dim intAnz As Integer

        ' Duplicate-detection state: the current OZ plus the TL and STAMM of the last row that
        ' reached the device lookup within that OZ.
        Dim intTL As Integer
        Dim decOz As String
        Dim decStamm As String

        ' True when the current KABEKT row should be looked up and possibly printed.
        Dim boolDruckSatz As Boolean


        Try
            ' The selected template name drives both the DataSet name and the .LST path built
            ' further down.
            DruckVorlage = DD_DV.Text
        Catch Exc As Exception
            DruckVorlage = DD_DV.Text
        End Try

        Try
            ' The DataSet is rebuilt on every call, so rows from an earlier print are never
            ' reused.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")

            ' These properties tell the reporting module to use a list project with KOPF as the
            ' data member, its fields passed as variables and DATEN as the list.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")

            ' Holds exactly one row, built below as drKOPF.
            Dim TabMaster As New DataTable("KOPF")
            TabMaster.Columns.Add("Bezeichnung", GetType(String))
            TabMaster.Columns.Add("Verbindung", GetType(String))

            'Kopf-Tabelle
            TabMaster.Columns.Add("Firma", GetType(Decimal))
            TabMaster.Columns.Add("Firma_Bezeichnung", GetType(String))
            TabMaster.Columns.Add("Datum", GetType(String))
            TabMaster.Columns.Add("Verteiler_Drucker", GetType(String))
            TabMaster.Columns.Add("Pfadname_Formblatt", GetType(String))
            TabMaster.Columns.Add("Projektnummer", GetType(String))
            TabMaster.Columns.Add("Projektkurzbezeichnis_1", GetType(String))
            TabMaster.Columns.Add("Projektnummer - Kubez1", GetType(String))
            TabMaster.Columns.Add("Projektkurzbezeichnis_2", GetType(String))
            TabMaster.Columns.Add("Projektkurzbezeichnis_3", GetType(String))

            TabMaster.Columns.Add("AG Name 1", GetType(String))
            ' The Summe columns stay empty until the loop has finished and the totals are written
            ' back into drKOPF.
            TabMaster.Columns.Add("Summe_07", GetType(String))
            TabMaster.Columns.Add("Summe_09", GetType(String))
            TabMaster.Columns.Add("Summe_11", GetType(String))
            TabMaster.Columns.Add("Summe_16", GetType(String))

            LLDRUCK.Tables.Add(TabMaster)

            ' One row per printed device plus a final totals row; all columns are text because the
            ' values are formatted before they are stored.
            Dim TabDetail As New DataTable("DATEN")
            TabDetail.Columns.Add("Verbindung", GetType(String))

            TabDetail.Columns.Add("Spalte_01", GetType(String))
            TabDetail.Columns.Add("Spalte_02", GetType(String))
            TabDetail.Columns.Add("Spalte_03", GetType(String))
            TabDetail.Columns.Add("Spalte_04", GetType(String))
            TabDetail.Columns.Add("Spalte_05", GetType(String))
            TabDetail.Columns.Add("Spalte_06", GetType(String))
            TabDetail.Columns.Add("Spalte_07", GetType(String))
            TabDetail.Columns.Add("Spalte_08", GetType(String))
            TabDetail.Columns.Add("Spalte_09", GetType(String))
            TabDetail.Columns.Add("Spalte_10", GetType(String))
            TabDetail.Columns.Add("Spalte_11", GetType(String))

            TabDetail.Columns.Add("Spalte_12", GetType(String))
            TabDetail.Columns.Add("Spalte_13", GetType(String))
            TabDetail.Columns.Add("Spalte_14", GetType(String))
            TabDetail.Columns.Add("Spalte_15", GetType(String))

            ' The relation V0 created next joins KOPF and DATEN on Verbindung; since every row of
            ' both tables gets "Daten", all detail rows belong to the single header row.
            LLDRUCK.Tables.Add(TabDetail)

            'Relation anlegen
            LLDRUCK.Relations.Add(New DataRelation("V0", TabMaster.Columns("Verbindung"), TabDetail.Columns("Verbindung")))
        Catch ex As Exception
            ' Each caught exception in this method is reported the same way: a Fehlermeldung with
            ' the current stack trace, the exception and mail sending switched off.
            Dim objST As New StackTrace
            Dim objMB As Exception = ex
            Dim bolProtokollMailSenden As Boolean = False
            Dim strErrMail As String = ""
            Dim objFM As New Fehlermeldung(objST, objMB, bolProtokollMailSenden, strErrMail)
        End Try



        ' Reads row 0 of dtKABPRO, so the project row must already be loaded before printing.
        Dim drKOPF As DataRow = LLDRUCK.Tables("KOPF").NewRow
        drKOPF("Verbindung") = "Daten"
        drKOPF("Firma_Bezeichnung") = GL.GLDLLVar.Firmenname
        drKOPF("Datum") = Date.Today.ToString("dd.MM.yyyy")
        drKOPF("Verteiler_Drucker") = DD_DRU.Text

        ' The form sheet path is the template directory plus a fixed KAL604.PDF.
        drKOPF("Pfadname_Formblatt") = DRUCKVORLAGEN & "\KAL604.PDF"
        drKOPF("Projektnummer") = GLModule.iBSStr(PROJEKT_NR).Trim
        drKOPF("Projektkurzbezeichnis_1") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        ' Project number and first short name joined with " - ", both trimmed.
        drKOPF("Projektnummer - Kubez1") = GLModule.iBSStr(PROJEKT_NR).Trim & " - " & GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        drKOPF("Projektkurzbezeichnis_2") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        drKOPF("Projektkurzbezeichnis_3") = GLModule.iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        Try
            With cmdDB
                .Parameters.Clear()
                .Connection = cnnPGMDBIBS
                ' Looks up the client (BAUHERR1 of the project) in GLADRES by its ident number.
                .CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
                .Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
                .CommandType = CommandType.Text
            End With

            daGLADRES.SelectCommand = cmdDB
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)

            ' An unknown ident does not stop the print; the header shows a "not present" text with
            ' the number instead of the name.
            If dtGLADRES.Rows.Count = 0 Then
                drKOPF("AG Name 1") = "Identnummer: " & GLModule.iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & " nicht vorhanden!"
            Else
                drKOPF("AG Name 1") = GLModule.iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            End If
        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objMB As Exception = ex
            Dim bolProtokollMailSenden As Boolean = False
            Dim strErrMail As String = ""
            Dim objFM As New Fehlermeldung(objST, objMB, bolProtokollMailSenden, strErrMail)
            ' A failed lookup ends the method before the header row is added.
            Exit Sub
        Finally
            If Not cmdDB Is Nothing Then cmdDB.Dispose()
        End Try

        Try
            ' drKOPF goes into the table now, but the variable still refers to the same row, so
            ' the Summe values assigned after the loop still reach the printed header.
            LLDRUCK.Tables("KOPF").Rows.Add(drKOPF)
        Catch ex As Exception
            Dim objST As New StackTrace
            Dim objMB As Exception = ex
            Dim bolProtokollMailSenden As Boolean = False
            Dim strErrMail As String = ""
            Dim objFM As New Fehlermeldung(objST, objMB, bolProtokollMailSenden, strErrMail)
            Exit Sub
        End Try

        ' One character of StammdatenArten stands for one device type (ART) to include.
        lFirmaLen = StammdatenArten.Length

        ' Unused slots keep "·", so the ten-value IN list can only match the real type letters.
        Gruppe01 = "·"
        Gruppe02 = "·"
        Gruppe03 = "·"
        Gruppe04 = "·"
        Gruppe05 = "·"
        Gruppe06 = "·"
        Gruppe07 = "·"
        Gruppe08 = "·"
        Gruppe09 = "·"
        Gruppe10 = "·"

        ' Only lengths one to four are mapped; for "GK", Gruppe01 = "G", Gruppe02 = "K", and the
        ' other eight stay "·". Any other length leaves all ten slots at "·".
        If lFirmaLen = 1 Then
            Gruppe01 = StammdatenArten.Substring(0, 1)
        ElseIf lFirmaLen = 2 Then
            Gruppe01 = StammdatenArten.Substring(0, 1)
            Gruppe02 = StammdatenArten.Substring(1, 1)
        ElseIf lFirmaLen = 3 Then
            Gruppe01 = StammdatenArten.Substring(0, 1)
            Gruppe02 = StammdatenArten.Substring(1, 1)
            Gruppe03 = StammdatenArten.Substring(2, 1)
        ElseIf lFirmaLen = 4 Then
            Gruppe01 = StammdatenArten.Substring(0, 1)
            Gruppe02 = StammdatenArten.Substring(1, 1)
            Gruppe03 = StammdatenArten.Substring(2, 1)
            Gruppe04 = StammdatenArten.Substring(3, 1)
        End If

        cmdAbgleich = New Odbc.OdbcCommand

        cmdAbgleich.Parameters.Clear()
        cmdAbgleich.Connection = cnnPGMKAIBS
        ' Sorting by OZ, TL and NR groups the rows by position and part, which the duplicate check
        ' in the loop depends on.
        cmdAbgleich.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND STAMM > ? AND ART IN (?,?,?,?,?,?,?,?,?,?) ORDER BY OZ, TL,NR"
        cmdAbgleich.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
        cmdAbgleich.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_AKT
        ' STAMM > '0' is a character comparison on the device number column.
        cmdAbgleich.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = "0"
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe01
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe02
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe03
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe04
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe05
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe06
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe07
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe08
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe09
        cmdAbgleich.Parameters.Add("ART", Odbc.OdbcType.Char).Value = Gruppe10
        cmdAbgleich.CommandType = CommandType.Text

        daKABEKT.SelectCommand = cmdAbgleich

        dtKABEKT = New DataTable

        ' Fill returns the number of rows read; with none, an info dialog is shown and the form
        ' closes.
        If daKABEKT.Fill(dtKABEKT) = 0 Then
            ASKText = ""
            ' ASK dialogs are built as text slots T0–T5, buttons B0–B5 and the code BI in ASKText;
            ' DollarStatus is reset to 0 before ASK so its later value reflects this dialog.
            PutItemID(ASKText, "T0", "Keine Vorhaltegeräte im Projekt vorhanden.")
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
            Me.Close()
            Exit Sub
        End If

        ' Reset all totals and duplicate-detection state before walking the rows.
        decPosSummeGewicht = 0
        decPosSummeAfa = 0
        decPosSummeRep = 0
        intTL = 0
        decOz = ""
        decStamm = ""

        decPdm = 0
        decPdz = 0
        decLei = 0
        decKof = 0

        boolDruckSatz = False


        intAnz = 0

        ' Each row starts as printable and is then dropped by the two checks below.
        For i = 0 To (dtKABEKT.Rows.Count - 1) Step 1
            boolDruckSatz = True

            ' A new OZ clears the remembered TL and STAMM, so the first device of every position
            ' is always looked up.
            If decOz <> dtKABEKT.Rows(i).Item("OZ") Then
                intTL = 0
                decStamm = ""
                decOz = dtKABEKT.Rows(i).Item("OZ")
            End If

            ' Within one OZ, a row repeating the TL and STAMM of the last handled row is skipped.
            ' With OZ 1 rows (TL 1, A), (TL 1, A), (TL 2, A), the first and third are handled and
            ' the second is skipped.
            If intTL = GLModule.iBSInt(dtKABEKT.Rows(i).Item("TL")) And decStamm = GLModule.iBSStr(dtKABEKT.Rows(i).Item("STAMM")).Trim Then boolDruckSatz = False

            ' Rows without a device number are never printed.
            If GLModule.iBSStr(dtKABEKT.Rows(i).Item("STAMM")).Trim = "" Then boolDruckSatz = False

            If boolDruckSatz Then
                Dim cmdGeraet As New Odbc.OdbcCommand

                With cmdGeraet
                    .Parameters.Clear()
                    Try
                        .Connection = cnnPGMKAIBS
                        ' The device master is keyed by GE_FIRMA, the catalog from H_KATALOG and
                        ' the device number STAMM.
                        .CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                        .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = GE_FIRMA
                        .Parameters.Add("KATALOG", Odbc.OdbcType.Char).Value = GLModule.iBSStr(H_KATALOG.Value).Trim
                        .Parameters.Add("NUMMER", Odbc.OdbcType.Char).Value = GLModule.iBSStr(dtKABEKT.Rows(i).Item("STAMM")).Trim
                        .CommandType = CommandType.Text

                        daKASGER.SelectCommand = cmdGeraet

                        dtKASGER = New DataTable
                        dtKASGER.Clear()
                        daKASGER.Fill(dtKASGER)

                        ' A device missing from the master data stops the whole print with a
                        ' warning and closes the form.
                        If dtKASGER.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Das Gerät '" & GLModule.iBSStr(dtKABEKT.Rows(i).Item("STAMM")).Trim & "' [" & "Katalog=" & GLModule.iBSStr(H_KATALOG.Value).Trim & "] fehlt in den Gerätestammdaten.")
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
                            PutItemID(ASKText, "BI", "W")
                            DollarStatus = 0
                            ASK()
                            Me.Close()
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Dim objST As New StackTrace
                        Dim objMB As Exception = ex
                        Dim bolProtokollMailSenden As Boolean = False
                        Dim strErrMail As String = ""
                        Dim objFM As New Fehlermeldung(objST, objMB, bolProtokollMailSenden, strErrMail)
                        Exit Sub
                    Finally
                        If Not cmdGeraet Is Nothing Then cmdGeraet.Dispose()
                    End Try
                End With

                '************************************************
                '* nur bestücken wenn Leistung nicht kleiner als Minimum
                If GLModule.iBSInt(dtKASGER.Rows(0).Item("LSTG")) >= GLModule.iBSInt(H_LEISTUNG.Value) Then
                    ' intAnz counts only devices that pass the minimum-power check above; it is
                    ' shown in the final message.
                    intAnz += 1

                    ' The device row is built from the first KASGER match and is added to DATEN
                    ' only after the position data has been found.
                    drNeu = LLDRUCK.Tables("DATEN").NewRow
                    drNeu("Verbindung") = "Daten"
                    drNeu("Spalte_01") = GLModule.iBSStr(dtKASGER.Rows(0).Item("BGL")).Trim
                    drNeu("Spalte_02") = GLModule.iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
                    drNeu("Spalte_03") = GLModule.iBSInt(dtKASGER.Rows(0).Item("LSTG")).ToString("###0")
                    ' Each row stands for one device, so the count column is always "1"; Spalte_05
                    ' and Spalte_06 both show the weight.
                    drNeu("Spalte_04") = "1"

                    drNeu("Spalte_05") = GLModule.iBSDec(dtKASGER.Rows(0).Item("GEWICHT")).ToString("####0.00")
                    drNeu("Spalte_06") = GLModule.iBSDec(dtKASGER.Rows(0).Item("GEWICHT")).ToString("####0.00")

                    ' The weight total adds the unrounded master value, not the formatted text.
                    decPosSummeGewicht = decPosSummeGewicht + GLModule.iBSDec(dtKASGER.Rows(0).Item("GEWICHT"))


                    Dim cmdPosition As New Odbc.OdbcCommand

                    With cmdPosition
                        .Parameters.Clear()
                        Try
                            .Connection = cnnPGMKAIBS
                            ' Reads the quantity LV_MENGE of the position (OZ) for the project in
                            ' PROJEKT_NR.
                            .CommandText = "SELECT LV_MENGE FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = decOz
                            .CommandType = CommandType.Text

                            daKABPOS.SelectCommand = cmdPosition

                            dtKABPOS = New DataTable
                            daKABPOS.Fill(dtKABPOS)
                        Catch ex As Exception
                            Dim objST As New StackTrace
                            Dim objMB As Exception = ex
                            Dim bolProtokollMailSenden As Boolean = False
                            Dim strErrMail As String = ""
                            Dim objFM As New Fehlermeldung(objST, objMB, bolProtokollMailSenden, strErrMail)
                            Exit Sub
                        Finally
                            If Not cmdPosition Is Nothing Then cmdPosition.Dispose()
                        End Try
                    End With

                    Dim cmdAnzahl As New Odbc.OdbcCommand

                    With cmdAnzahl
                        .Parameters.Clear()
                        Try
                            .Connection = cnnPGMKAIBS
                            ' Reads the part (NR = TL of the KABEKT row) of the position; its FAK
                            ' and LEI feed the factor below.
                            .CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                            .Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            .Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            .Parameters.Add("OZ", Odbc.OdbcType.Char).Value = decOz
                            .Parameters.Add("NR", Odbc.OdbcType.Int).Value = GLModule.iBSInt(dtKABEKT.Rows(i).Item("TL"))
                            .CommandType = CommandType.Text

                            daKABTL.SelectCommand = cmdAnzahl

                            dtKABTL = New DataTable
                            daKABTL.Fill(dtKABTL)
                        Catch ex As Exception
                            Dim objST As New StackTrace
                            Dim objMB As Exception = ex
                            Dim bolProtokollMailSenden As Boolean = False
                            Dim strErrMail As String = ""
                            Dim objFM As New Fehlermeldung(objST, objMB, bolProtokollMailSenden, strErrMail)
                            Exit Sub
                        Finally
                            If Not cmdAnzahl Is Nothing Then cmdAnzahl.Dispose()
                        End Try
                    End With

                    ' If either the position or the part is missing, a warning is shown and the
                    ' method ends without printing. Unlike the missing-device case, the form stays
                    ' open.
                    If dtKABPOS.Rows.Count = 0 Or dtKABTL.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Zur Position '" & decOz & "' fehlen Positions- oder Teilleistungsdaten.")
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
                        PutItemID(ASKText, "BI", "W")
                        DollarStatus = 0
                        ASK()
                        Exit Sub
                    End If

                    ' Only the first row of each lookup is used.
                    decPdm = GLModule.iBSDec(dtKABTL.Rows(0).Item("FAK"))
                    decLei = GLModule.iBSDec(dtKABTL.Rows(0).Item("LEI"))
                    ' A zero divisor is replaced by 1 here and for decKof, so the division below
                    ' cannot fail.
                    If decLei = 0 Then decLei = 1

                    decPdz = GLModule.iBSDec(dtKABEKT.Rows(i).Item("FAK"))
                    decKof = GLModule.iBSDec(dtKABEKT.Rows(i).Item("LEI"))
                    If decKof = 0 Then decKof = 1
                    decIntern = GLModule.iBSDec(dtKABEKT.Rows(i).Item("KOF"))

                    ' decPosAfa = FAK(part) × FAK(KABEKT) × KOF / (LEI(part) × LEI(KABEKT)). With
                    ' 2, 3, 0.5, 4 and a zero LEI turned into 1: 2×3×0.5 / (4×1) = 0.75.
                    decPosAfa = Math.Round(decPdm * decPdz * decIntern / (decLei * decKof), 6, MidpointRounding.AwayFromZero)

                    ' LV_MENGE × decPosAfa × LO_STD / 175, rounded half away from zero to two
                    ' decimals. For example, 100 × 0.75 × 3.5 / 175 = 1.5, shown as 1.50 with
                    ' group and decimal separators of the current culture.
                    drNeu("Spalte_07") = Math.Round(GLModule.iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")) * decPosAfa * GLModule.iBSDec(dtKASGER.Rows(0).Item("LO_STD")) / 175, 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")
                    ' Sum of AFA, ZINS, STEUER and VERSI of the device, rounded to two decimals.
                    drNeu("Spalte_08") = Math.Round(GLModule.iBSDec(dtKASGER.Rows(0).Item("AFA")) + GLModule.iBSDec(dtKASGER.Rows(0).Item("ZINS")) + GLModule.iBSDec(dtKASGER.Rows(0).Item("STEUER")) + GLModule.iBSDec(dtKASGER.Rows(0).Item("VERSI")), 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")
                    ' The total adds the value read back from the formatted Spalte_08 through
                    ' iBSDec, not the raw sum.
                    decPosSummeAfa += GLModule.iBSDec(drNeu("Spalte_08"))

                    ' The factor is shown as a percentage: 0.125 becomes 12.50.
                    drNeu("Spalte_09") = Math.Round(GLModule.iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA")) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")

                    ' The repair value is formatted without rounding; its total, like the AFA
                    ' total, is read back from the column text.
                    drNeu("Spalte_10") = GLModule.iBSDec(dtKASGER.Rows(0).Item("REP")).ToString("###,##0.00")
                    decPosSummeRep += GLModule.iBSDec(drNeu("Spalte_10"))

                    drNeu("Spalte_11") = Math.Round(GLModule.iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REP")) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")

                    ' The last four columns stay empty in device rows.
                    drNeu("Spalte_12") = ""
                    drNeu("Spalte_13") = ""
                    drNeu("Spalte_14") = ""
                    drNeu("Spalte_15") = ""

                    ' Only rows that passed the minimum-power check reach DATEN.
                    LLDRUCK.Tables("DATEN").Rows.Add(drNeu)
                End If
                ' The remembered TL and STAMM are updated even when the power check dropped the
                ' device, so a repeat of that device in the same part is skipped too.
                intTL = GLModule.iBSInt(dtKABEKT.Rows(i).Item("TL"))
                decStamm = GLModule.iBSStr(dtKABEKT.Rows(i).Item("STAMM")).Trim
            End If
        Next

        ' The closing totals row carries only Verbindung and the three sums in Spalte_07,
        ' Spalte_09 and Spalte_11.
        drNeu = LLDRUCK.Tables("DATEN").NewRow
        drNeu("Verbindung") = "Daten"

        drNeu("Spalte_07") = decPosSummeGewicht.ToString("###,##0.00")
        drNeu("Spalte_09") = decPosSummeAfa.ToString("###,##0.00")
        drNeu("Spalte_11") = decPosSummeRep.ToString("###,##0.00")

        LLDRUCK.Tables("DATEN").Rows.Add(drNeu)

        ' Written into the header row already in KOPF; the same three sums go into Summe_07,
        ' Summe_09 and Summe_11.
        drKOPF("Summe_07") = decPosSummeGewicht.ToString("###,##0.00")
        drKOPF("Summe_09") = decPosSummeAfa.ToString("###,##0.00")
        drKOPF("Summe_11") = decPosSummeRep.ToString("###,##0.00")

        ' The count message appears only when tsm_Meldung is checked.
        If tsm_Meldung.Checked Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Es wurden '" & intAnz & "' Geräte gedruckt.")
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
        End If

        ' Cleared so a path from an earlier run is never reused.
        baName = ""

        Try
            Dim mode As LLAufruf.CLSAusgabeFormat
            mode = LLAufruf.CLSAusgabeFormat.Versandoptionen

            ' PDF takes precedence over preview; with neither box checked, the list goes straight
            ' to the printer.
            If CB_PDF.Checked Then
                mode = LLAufruf.CLSAusgabeFormat.Pdf
            ElseIf CB_VOR.Checked Then
                mode = LLAufruf.CLSAusgabeFormat.NurVorschau
            Else
                mode = LLAufruf.CLSAusgabeFormat.NurDrucken
            End If


            ' The .LST template is looked up in the print template directory under the selected
            ' template name.
            GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN
            Dim LLDruckPfad As String = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"

            ' Without a project file folder, or with CB_BA unchecked, the output goes to a
            ' per-user PDF in TMPDIR that is overwritten on each run.
            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then
                baName = TMPDIR & "KAL604_" & BENUTZER & ".PDF"
                ' The old file must be removed first; if the delete fails, the file is assumed to
                ' be open in a viewer.
                If IO.File.Exists(baName) Then
                    Try
                        IO.File.Delete(baName)
                    Catch FehlerArt As Exception
                        Dim prcHero As Process

                        ' Searches windowed processes whose name contains "acrord32" and asks
                        ' whether to end the first one found.
                        For Each prcHero In Process.GetProcesses
                            If Not prcHero.MainWindowHandle.Equals(IntPtr.Zero) Then
                                If prcHero.ProcessName.ToLower.IndexOf("acrord32") >= 0 Then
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
                                    ' With DollarStatus 1 after ASK, the viewer is killed and the
                                    ' method waits 500 ms before retrying the delete; any other
                                    ' answer ends the method without printing.
                                    If DollarStatus = 1 Then
                                        prcHero.Kill()
                                        Threading.Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next prcHero
                    End Try
                    ' A second delete attempt; if it still fails, an error dialog is shown and
                    ' nothing is printed.
                    Try
                        IO.File.Delete(baName)
                    Catch FehlerArt2 As Exception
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
                Dim iFehler As Integer = 0
                Dim dateJjjjMmTtStMmSs As String


                Dim strMonat As String
                Dim strTag As String
                Dim strHour As String
                Dim strMinute As String
                Dim strSecond As String

                ' Each time part is padded by hand to two digits, for example a month of 3 becomes
                ' "03".
                strMonat = Date.Now.Month
                iFehler = strMonat.Length
                If iFehler = 1 Then strMonat = 0 & strMonat

                strTag = Date.Now.Day
                iFehler = strTag.Length
                If iFehler = 1 Then strTag = 0 & strTag

                strHour = Date.Now.Hour
                iFehler = strHour.Length
                If iFehler = 1 Then strHour = 0 & strHour

                strMinute = Date.Now.Minute
                iFehler = strMinute.Length
                If iFehler = 1 Then strMinute = 0 & strMinute

                strSecond = Date.Now.Second
                iFehler = strSecond.Length
                If iFehler = 1 Then strSecond = 0 & strSecond


                ' The stamp has the form year_MM_dd__HH_mm_ss, with a double underscore between
                ' date and time.
                dateJjjjMmTtStMmSs = Date.Now.Year & "_" & strMonat & "_" & strTag & "__" & strHour & "_" & strMinute & "_" & strSecond

                ' File name in the project folder: time stamp, "_Zuschlagsfaktoren_", and the user
                ' name in brackets.
                baName = BAUAKTE_PROJEKT & "\" & dateJjjjMmTtStMmSs & "_Zuschlagsfaktoren_" & "[" & BENUTZER & "]"

                ' The project folder is created if it is missing, so the reporting module can
                ' write into it.
                If Not System.IO.Directory.Exists(BAUAKTE_PROJEKT) Then System.IO.Directory.CreateDirectory(BAUAKTE_PROJEKT)
            End If

            ' Wait cursor and status text stay visible while the data is handed over.
            Cursor.Current = Cursors.WaitCursor
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' In designer mode the template is opened with the same .LST path and nothing is
            ' printed.
            If LLDesignerAufrufen Then
                L_LLDESIGNER("", LLDruckPfad)
                Exit Sub
            End If

            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()

            ' Starten receives the license, user, template path, DataSet, master table name,
            ' project type, master mode, output mode and target file.
            Dim objLLAufruf As New LLAufruf

            ' A False result shows an error dialog that names the target file in T2.
            If Not objLLAufruf.Starten(GLDLLVar.LL_LicensingInfo, GLDLLVar.Benutzer, LLDruckPfad, LLDRUCK, "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables, mode, baName) Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                PutItemID(ASKText, "T1", "")
                PutItemID(ASKText, "T2", baName)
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

        Catch Exc As Exception
            ' Catches any failure while choosing the file, deleting it or handing over the print.
            Dim objST As New StackTrace
            Dim objMB As Exception = Exc
            Dim bolProtokollMailSenden As Boolean = False
            Dim strErrMail As String = ""
            Dim objFM As New Fehlermeldung(objST, objMB, bolProtokollMailSenden, strErrMail)
        End Try

    End Sub
#End Region ' Drucken 
End Class
