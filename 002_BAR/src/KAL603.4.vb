' Builds and prints a list of one project's equipment items and their cost figures through List &
' Label. L_DRUCKEN assembles a DataSet with a one-row KOPF table and a DATEN table joined on the
' column Verbindung. It fills the header from the project row in dtKABPRO and an address lookup,
' then reads the project's KABEKT rows and, for each qualifying row, the device master (KASGER),
' position quantity (KABPOS) and partial-service factors (KABTL) over ODBC. Four column totals go
' into a closing DATEN row and into the KOPF row, and the DataSet is then handed to GL.LLAufruf or
' to the designer.
Imports System.IO
Imports System.Data.Odbc
Imports System.Threading
Imports GL

Partial Public Class KAL603
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Druck über List & Label"
    ''' <summary>
    ''' Needs dtKABPRO already loaded with the project in row 0, and the open connections
    ''' cnnPGMDBIBS and cnnPGMKAIBS. Messages use the form's dialog pattern: ASKText is cleared and
    ''' filled through PutItemID with texts T0–T5, buttons B0–B5 and an icon letter BI. DollarStatus
    ''' is reset to 0 before ASK() and read afterwards. Several failures leave the method early.
    ''' Some of these exits also close the form, while others leave it open.
    ''' </summary>
    Private Sub L_DRUCKEN()
        '***********************************
        ' Druck über List & Label
        '***********************************
        'BAUSTEIN: DRUCK

        Dim bRow As DataRow
        ' Holds the number of characters in StammdatenArten, which decides how many ART filter
        ' slots get a real value.
        Dim intzAS As Integer = 0
        Dim Daten As DataRow
        '********************************************************************
        ' Daten für Druck bereitstellen (DataTable, DataSet, Relation)
        '********************************************************************

        Try

            ' The chosen template name is used three times: in the DataSet name, in the
            ' LLAuswahlVorlage property and in the .LST path passed to the print call.
            DruckVorlage = DD_DV.Text

        Catch ex As Exception
            DruckVorlage = DD_DV.Text

        End Try

        '************************************************************
        ' Struktur des Datasets aufbauen / DataTable
        '*************************************************************
        Try   'Struktur
            Dim LLTabelleKopf As DataTable
            Dim LLTabelleDaten As DataTable
            ' LLDRUCK is a form-level field, so each call replaces the DataSet built by the
            ' previous print.
            LLDRUCK = New DataSet(DruckVorlage & ".Druck")
            ' These extended properties are plain key/value pairs on the DataSet. The later
            ' Starten call passes the matching values explicitly: data member "KOPF", project type
            ' List and master mode AsVariables.
            LLDRUCK.ExtendedProperties.Add("LLAuswahlVorlage", DruckVorlage)
            LLDRUCK.ExtendedProperties.Add("LLAutoProjectType", "List")
            LLDRUCK.ExtendedProperties.Add("LLAutoMasterMode", "AsVariables")
            '******************'
            'Tabelle: KOPF'
            '******************'
            LLDRUCK.ExtendedProperties.Add("LLDataMember", "KOPF")
            ' KOPF receives exactly one row. Its columns are all strings except Firma, which is
            ' Decimal and is not filled in this method.
            LLTabelleKopf = New DataTable("KOPF")
            LLTabelleKopf.Columns.Add("Bezeichnung", GetType(String))
            LLTabelleKopf.Columns.Add("Verbindung", GetType(String))
            LLTabelleKopf.Columns.Add("Firma", GetType(Decimal))
            LLTabelleKopf.Columns.Add("Firma_Bezeichnung", GetType(String))
            LLTabelleKopf.Columns.Add("Datum", GetType(String))
            LLTabelleKopf.Columns.Add("Verteiler_Drucker", GetType(String))
            LLTabelleKopf.Columns.Add("Pfadname_Formblatt", GetType(String))

            LLTabelleKopf.Columns.Add("Projektnummer", GetType(String))
            LLTabelleKopf.Columns.Add("Projektkurzbezeichnis_1", GetType(String))
            ' Combines the project number and the first short description as "number - KUBEZ1", so
            ' the template can print both in one field.
            LLTabelleKopf.Columns.Add("Projektnummer - Kubez1", GetType(String))
            LLTabelleKopf.Columns.Add("Projektkurzbezeichnis_2", GetType(String))
            LLTabelleKopf.Columns.Add("Projektkurzbezeichnis_3", GetType(String))

            LLTabelleKopf.Columns.Add("AG Name 1", GetType(String))

            'Summen
            LLTabelleKopf.Columns.Add("Summe_07", GetType(String))
            ' The totals are stored as formatted strings rather than numbers, because they are
            ' written with ToString("###,##0.00").
            LLTabelleKopf.Columns.Add("Summe_09", GetType(String))
            LLTabelleKopf.Columns.Add("Summe_11", GetType(String))
            LLTabelleKopf.Columns.Add("Summe_16", GetType(String))
            LLDRUCK.Tables.Add(LLTabelleKopf)
            '*******************'
            'Tabelle: DATEN'
            '*******************'
            LLTabelleDaten = New DataTable("DATEN")
            ' Verbindung is the join key. The KOPF row and every device row carry the same text
            ' "Daten", so relation V0 makes all device rows children of the single header row.
            LLTabelleDaten.Columns.Add("Verbindung", GetType(String))

            ' Each of the sixteen list columns is a string. Every numeric value is formatted
            ' before it is stored.
            LLTabelleDaten.Columns.Add("Spalte_01", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_02", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_03", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_04", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_05", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_06", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_07", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_08", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_09", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_10", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_11", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_12", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_13", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_14", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_15", GetType(String))
            LLTabelleDaten.Columns.Add("Spalte_16", GetType(String))
            LLDRUCK.Tables.Add(LLTabelleDaten)
            '*********************'
            'Relationen aufbauen'
            '*********************'
            LLDRUCK.Relations.Add(New DataRelation("V0", LLTabelleKopf.Columns("Verbindung"), LLTabelleDaten.Columns("Verbindung")))
        Catch ex As Exception
            ' A failure while building the structure is reported through GL.Fehlermeldung with the
            ' current stack trace, but the method does not stop here.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        End Try
        '*************************************
        '*** Tabelle: Kopf / Datenzeile '
        '*************************************
        'Die eigentlichen Daten werden als DataSet-Datenzeile oder als Filldatei in der Options-datei
        Daten = LLDRUCK.Tables("KOPF").NewRow
        ' Must match the Verbindung value set on each DATEN row, otherwise relation V0 would not
        ' link them.
        Daten("Verbindung") = "Daten"

        Daten("Firma_Bezeichnung") = iBSVariable.GLDLLVar.Firmenname
        ' The report date is today's date as text in day.month.year form with two-digit day and
        ' month.
        Daten("Datum") = Date.Today.ToString("dd.MM.yyyy")

        Daten("Verteiler_Drucker") = DD_DRU.Text
        ' The PDF form path is built from the template directory DRUCKVORLAGEN plus the fixed name
        ' KAL603.PDF.
        Daten("Pfadname_Formblatt") = DRUCKVORLAGEN & "\" & "KAL603.PDF"
        Daten("Projektnummer") = iBSStr(PROJEKT_NR).Trim
        ' Reads row 0 of dtKABPRO without a count check, so the project row must already be
        ' present.
        Daten("Projektkurzbezeichnis_1") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        Daten("Projektnummer - Kubez1") = iBSStr(PROJEKT_NR).Trim & " - " & iBSStr(dtKABPRO.Rows(0).Item("KUBEZ1")).Trim
        Daten("Projektkurzbezeichnis_2") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ2")).Trim
        Daten("Projektkurzbezeichnis_3") = iBSStr(dtKABPRO.Rows(0).Item("KUBEZ3")).Trim

        ' The client address is looked up on the cnnPGMDBIBS connection. The device and position
        ' queries later use cnnPGMKAIBS.
        Dim cmd_KABPRO As OdbcCommand = New OdbcCommand
        Try
            '-cmd-Parameter leeren--------------------------------------------------------------------
            cmd_KABPRO.Parameters.Clear()
            '-Connection------------------------------------------------------------------------------
            cmd_KABPRO.Connection = cnnPGMDBIBS
            '-CommandText-----------------------------------------------------------------------------
            cmd_KABPRO.CommandText = "SELECT * FROM GLADRES WHERE IDENT = ?"
            '-Parameter ergänzen evt. löschen oder erstzen--------------------------------------------
            cmd_KABPRO.Parameters.Add("IDENT", Odbc.OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1"))
            '-CommandType-----------------------------------------------------------------------------
            cmd_KABPRO.CommandType = CommandType.Text
            ' The form-level adapter daGLADRES is reused, and only its SelectCommand is swapped in
            ' for this lookup.
            daGLADRES.SelectCommand = cmd_KABPRO
            '-DataTable anlegen und füllen-------------------------------------------------------------
            dtGLADRES = New DataTable()
            daGLADRES.Fill(dtGLADRES)
            ' If no address exists for BAUHERR1, the name column shows a text naming the missing
            ' ident number instead of failing. Otherwise NAME1 of the first match is used.
            If dtGLADRES.Rows.Count = 0 Then
                Daten("AG Name 1") = "Identnummer: " & iBSInt(dtKABPRO.Rows(0).Item("BAUHERR1")) & " nicht vorhanden!"
            Else
                Daten("AG Name 1") = iBSStr(dtGLADRES.Rows(0).Item("NAME1")).Trim
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            ' A database error here ends the print before any list data is read.
            Exit Sub
        Finally
            'Schließlich wird das Command-Objekt freigegeben.
            If Not cmd_KABPRO Is Nothing Then
                ' The command is disposed in Finally on every path, including the early Exit Sub.
                ' The connection itself stays open because it is shared by the form.
                cmd_KABPRO.Dispose()
            End If
        End Try

        Try 'TryCatch = Tabelle 'KOPF'
            ' The header row is added before the totals are known. It is the same DataRow object
            ' that receives the Summe values at the end, so those later assignments land in the
            ' table.
            LLDRUCK.Tables("KOPF").Rows.Add(Daten)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
            Exit Sub
        End Try '->Catch
        ' Only the first one to four characters of StammdatenArten are used as ART filter values.
        ' If the string is empty or longer than four characters, no branch below matches and every
        ' slot keeps "·".
        intzAS = StammdatenArten.Length
        ' Every slot starts as "·", so the query always has ten bound values for its ten-item IN
        ' list.
        Dim sart1 As String = "·"
        Dim sart2 As String = "·"
        Dim sart3 As String = "·"
        Dim sart4 As String = "·"
        Dim sart5 As String = "·"
        Dim sart6 As String = "·"
        Dim sart7 As String = "·"
        Dim sart8 As String = "·"
        Dim sart9 As String = "·"
        Dim sart10 As String = "·"
        ' Example: StammdatenArten = "AB" gives sart1 = "A", sart2 = "B" and eight "·" slots, so
        ' the query returns rows of ART A or B.
        If intzAS = 1 Then
            sart1 = StammdatenArten.Substring(0, 1)
        ElseIf intzAS = 2 Then
            sart1 = StammdatenArten.Substring(0, 1)
            sart2 = StammdatenArten.Substring(1, 1)
        ElseIf intzAS = 3 Then
            sart1 = StammdatenArten.Substring(0, 1)
            sart2 = StammdatenArten.Substring(1, 1)
            sart3 = StammdatenArten.Substring(2, 1)
        ElseIf intzAS = 4 Then
            sart1 = StammdatenArten.Substring(0, 1)
            sart2 = StammdatenArten.Substring(1, 1)
            sart3 = StammdatenArten.Substring(2, 1)
            sart4 = StammdatenArten.Substring(3, 1)
        End If
        '-DataAdapter-------------------------------------------------------------------------
        '-Command-Objekt erzeugen-------------------------------------------------------------
        Dim cmd_KABEKT2 As OdbcCommand = New OdbcCommand
        '-cmd-Parameter leeren----------------------------------------------------------------
        cmd_KABEKT2.Parameters.Clear()
        '-Connection--------------------------------------------------------------------------
        cmd_KABEKT2.Connection = cnnPGMKAIBS
        '-CommandText-------------------------------------------------------------------------
        cmd_KABEKT2.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND STAMM > ? AND ART IN (?,?,?,?,?,?,?,?,?,?) ORDER BY OZ, TL,NR"
        '-Parameter ergänzen evt. löschen oder erstzen----------------------------------------
        cmd_KABEKT2.Parameters.Add("FIRMA", CType(OdbcType.Int, OdbcType)).Value = PR_FIRMA
        ' KABEKT is filtered by PROJEKT_AKT, whereas the position and partial-service lookups
        ' below use PROJEKT_NR.
        cmd_KABEKT2.Parameters.Add("PROJEKT", CType(OdbcType.Char, OdbcType)).Value = PROJEKT_AKT
        ' STAMM > "0" is a character comparison, binding the text "0" as a Char parameter.
        cmd_KABEKT2.Parameters.Add("STAMM", CType(OdbcType.Char, OdbcType)).Value = "0"
        ' ODBC binds "?" markers by position, not by name. All ten ART parameters may therefore
        ' share the name "ART", but they must be added in exactly this order after FIRMA, PROJEKT
        ' and STAMM.
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart1
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart2
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart3
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart4
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart5
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart6
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart7
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart8
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart9
        cmd_KABEKT2.Parameters.Add("ART", CType(OdbcType.Char, OdbcType)).Value = sart10
        '-CommandType-------------------------------------------------------------------------
        cmd_KABEKT2.CommandType = CommandType.Text
        ' The ORDER BY OZ, TL, NR in the query is what the duplicate check in the loop depends on,
        ' since it only compares each row with the last accepted one.
        daKABEKT.SelectCommand = cmd_KABEKT2
        dtKABEKT = New DataTable()

        ' Fill returns the number of rows loaded. With no matching rows, the user is told there
        ' are no devices, the form closes and nothing is printed.
        If daKABEKT.Fill(dtKABEKT) = 0 Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Keine Leistungsgeräte im Projekt vorhanden.")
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
            ' BI is the icon letter for the dialog. "I" is used for notices here, while "W", "F"
            ' and "?" appear for the other cases below.
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            ASK()
            Me.Close()
            Exit Sub
        End If

        ' Running totals for columns 07, 09, 11 and 16. They become the closing DATEN row and the
        ' Summe fields of KOPF.
        Dim ergsum1 As Decimal = 0 '- Sp. 7 Gesamtgewichte im Projekt
        Dim ergsum2 As Decimal = 0 '- Sp. 9 Betriebskosten gesamt
        Dim ergsum3 As Decimal = 0 '- Sp. 11 Instandhaltungskosten gesamt
        Dim ergsum4 As Decimal = 0 '- Sp. 16 Kosten - kompl. - im Projekt

        ' zeile and TL_VORG remember the TL and STAMM of the last accepted row within the current
        ' OZ. OZ_VORG remembers that OZ.
        Dim zeile As Integer = 0
        Dim TL_VORG As String = ""
        Dim OZ_VORG As String = ""
        Dim fak_rabpo As Decimal
        Dim fak_rabtl As Decimal
        Dim lei_rabpo As Decimal
        Dim lei_rabtl As Decimal
        Dim mkof_rabpo As Decimal
        Dim fakrab As Decimal
        Dim kofrab As Decimal

        ' Anzahl_Ausdrucke counts only rows that pass the power threshold and produce a DATEN row.
        ' It feeds the optional count message.
        Dim Ausdruck As Boolean = False
        Dim Anzahl_Ausdrucke As Integer = 0
        Dim FOUND As String = ""

        ' Each KABEKT row starts as printable and can be dropped as a repeat or for an empty
        ' STAMM.
        For x As Integer = 0 To dtKABEKT.Rows.Count - 1 Step 1

            Ausdruck = True
            ' Whenever the OZ changes, the repeat tracking is reset, so the same device may appear
            ' again under another position.
            If OZ_VORG <> dtKABEKT.Rows(x).Item("OZ") Then
                zeile = 0
                TL_VORG = ""
                OZ_VORG = dtKABEKT.Rows(x).Item("OZ")
            End If
            ' A row is dropped when its TL and STAMM equal those of the last accepted row in the
            ' same OZ. Example: two consecutive rows with OZ 01, TL 2 and STAMM G7 produce only
            ' one list line.
            If zeile = iBSInt(dtKABEKT.Rows(x).Item("TL")) And TL_VORG = iBSStr(dtKABEKT.Rows(x).Item("STAMM")).Trim Then
                Ausdruck = False
            End If

            ' Rows without a device number are never printed and do not update the repeat
            ' tracking.
            If iBSStr(dtKABEKT.Rows(x).Item("STAMM")).Trim = "" Then
                Ausdruck = False
            End If

            If Ausdruck = True Then '- "WENN" - Ausdruck = True
                '****************************************************
                ' Ist Gerät "noch" in den Stammdate vorhanden?
                '****************************************************
                Dim cmd_ALTERNATIV As OdbcCommand = New OdbcCommand
                '-cmd-Parameter leeren--------------------------------------------------------------------
                cmd_ALTERNATIV.Parameters.Clear()
                ' The device must exist in KASGER for GE_FIRMA and the catalog in H_KATALOG.
                Try
                    '-Connection------------------------------------------------------------------------------
                    cmd_ALTERNATIV.Connection = cnnPGMKAIBS
                    '-CommandText-----------------------------------------------------------------------------
                    cmd_ALTERNATIV.CommandText = "SELECT * FROM KASGER WHERE FIRMA = ? AND KATALOG = ? AND NUMMER = ?"
                    '-Parameter ergänzen evt. löschen oder erstzen--------------------------------------------
                    cmd_ALTERNATIV.Parameters.Add("FIRMA", CType(OdbcType.Int, OdbcType)).Value = GE_FIRMA
                    cmd_ALTERNATIV.Parameters.Add("KATALOG", CType(OdbcType.Char, OdbcType)).Value = iBSStr(H_KATALOG.Value).Trim
                    cmd_ALTERNATIV.Parameters.Add("NUMMER", CType(OdbcType.Char, OdbcType)).Value = iBSStr(dtKABEKT.Rows(x).Item("STAMM")).Trim
                    '-CommandType-----------------------------------------------------------------------------
                    cmd_ALTERNATIV.CommandType = CommandType.Text
                    daKASGER.SelectCommand = cmd_ALTERNATIV
                    '-DataTable anlegen und füllen-------------------------------------------------------------
                    dtKASGER = New DataTable()
                    ' If the device is missing, a warning names the device and catalog, the form
                    ' closes and the whole print stops.
                    dtKASGER.Clear()
                    daKASGER.Fill(dtKASGER)
                    If dtKASGER.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Das Gerät '" & iBSStr(dtKABEKT.Rows(x).Item("STAMM")).Trim & "' [Katalog=" & iBSStr(H_KATALOG.Value).Trim & "] fehlt in den Gerätestammdaten.")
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
                    Dim st As New StackTrace()
                    Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                    Exit Sub
                Finally
                    'Schließlich wird das Command-Objekt freigegeben.
                    If Not cmd_ALTERNATIV Is Nothing Then
                        cmd_ALTERNATIV.Dispose()
                    End If
                End Try
                ' dtKASGER holds at least one row here, because an empty result left the method
                ' above. Only devices whose LSTG reaches the minimum in H_LEISTUNG become list
                ' lines. The repeat tracking below is still updated for devices that fall short.
                If iBSInt(dtKASGER.Rows(0).Item("LSTG")) >= iBSInt(H_LEISTUNG.Value) Then 'SCHLEUSE!!

                    Anzahl_Ausdrucke = Anzahl_Ausdrucke + 1

                    ' A new DATEN row is linked to the header through Verbindung = "Daten".
                    bRow = LLDRUCK.Tables("DATEN").NewRow
                    bRow("Verbindung") = "Daten"

                    '***********************************************************
                    KAS113.KAS113_LSHIFT(dtKABEKT.Rows(x).Item("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                    ' The row's OZ is passed to KAS113.KAS113_LSHIFT along with the G_ fields.
                    ' Column 01 takes G_DROZ as it stands after that call.
                    bRow("Spalte_01") = G_DROZ

                    bRow("Spalte_02") = iBSStr(dtKASGER.Rows(0).Item("BGL")).Trim
                    bRow("Spalte_03") = iBSStr(dtKASGER.Rows(0).Item("BEZ")).Trim
                    ' LSTG is shown as an integer without group separators.
                    bRow("Spalte_04") = iBSInt(dtKASGER.Rows(0).Item("LSTG")).ToString("###0")
                    ' The quantity column is always "1", because each accepted row stands for one
                    ' device.
                    bRow("Spalte_05") = "1"

                    ' Columns 06 and 07 both show the device weight. Only column 07 is added to
                    ' ergsum1.
                    bRow("Spalte_06") = iBSDec(dtKASGER.Rows(0).Item("GEWICHT")).ToString("####0.00")
                    bRow("Spalte_07") = iBSDec(dtKASGER.Rows(0).Item("GEWICHT")).ToString("####0.00")
                    ergsum1 = ergsum1 + iBSDec(dtKASGER.Rows(0).Item("GEWICHT"))

                    'Positionsdaten bereitstellen - Leistungsdaten
                    Dim cmd_KABPOS As OdbcCommand = New OdbcCommand
                    '-cmd-Parameter leeren--------------------------------------------------------------------
                    cmd_KABPOS.Parameters.Clear()
                    ' LV_MENGE of the position supplies the quantity used in the operating-cost
                    ' column 08.
                    Try
                        '-Connection------------------------------------------------------------------------------
                        cmd_KABPOS.Connection = cnnPGMKAIBS
                        '-CommandText-----------------------------------------------------------------------------
                        cmd_KABPOS.CommandText = "SELECT LV_MENGE FROM KABPOS WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ?"
                        '-Parameter ergänzen evt. löschen oder erstzen--------------------------------------------
                        cmd_KABPOS.Parameters.Add("FIRMA", CType(OdbcType.Int, OdbcType)).Value = PR_FIRMA
                        cmd_KABPOS.Parameters.Add("PROJEKT", CType(OdbcType.Char, OdbcType)).Value = PROJEKT_NR
                        ' OZ_VORG equals the current row's OZ at this point, because it was set
                        ' when the OZ changed.
                        cmd_KABPOS.Parameters.Add("OZ", CType(OdbcType.Char, OdbcType)).Value = OZ_VORG
                        '-CommandType-----------------------------------------------------------------------------
                        cmd_KABPOS.CommandType = CommandType.Text
                        daKABPOS.SelectCommand = cmd_KABPOS
                        dtKABPOS = New DataTable()
                        daKABPOS.Fill(dtKABPOS)

                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                        Exit Sub
                    Finally
                        'Schließlich wird das Command-Objekt freigegeben.
                        If Not cmd_KABPOS Is Nothing Then
                            cmd_KABPOS.Dispose()
                        End If
                    End Try
                    '-DataAdapter-------------------------------------------------------------------------
                    '-Command-Objekt erzeugen-------------------------------------------------------------
                    Dim cmd_KABTL As OdbcCommand = New OdbcCommand
                    '-cmd-Parameter leeren----------------------------------------------------------------
                    cmd_KABTL.Parameters.Clear()
                    Try
                        '-Connection--------------------------------------------------------------------------
                        cmd_KABTL.Connection = cnnPGMKAIBS
                        '-CommandText-------------------------------------------------------------------------
                        cmd_KABTL.CommandText = "SELECT * FROM KABTL WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND NR = ?"
                        '-Parameter ergänzen evt. löschen oder erstzen----------------------------------------
                        cmd_KABTL.Parameters.Add("FIRMA", CType(OdbcType.Int, OdbcType)).Value = PR_FIRMA
                        cmd_KABTL.Parameters.Add("PROJEKT", CType(OdbcType.Char, OdbcType)).Value = PROJEKT_NR
                        cmd_KABTL.Parameters.Add("OZ", CType(OdbcType.Char, OdbcType)).Value = OZ_VORG
                        ' The partial-service record is matched by the KABEKT row's TL against
                        ' KABTL.NR.
                        cmd_KABTL.Parameters.Add("NR", CType(OdbcType.Int, OdbcType)).Value = iBSInt(dtKABEKT.Rows(x).Item("TL"))
                        '-CommandType-------------------------------------------------------------------------
                        cmd_KABTL.CommandType = CommandType.Text
                        daKABTL.SelectCommand = cmd_KABTL
                        dtKABTL = New DataTable()
                        daKABTL.Fill(dtKABTL)

                    Catch ex As Exception
                        Dim st As New StackTrace()
                        Dim fm As New GL.Fehlermeldung(st, ex, False, "")
                        Exit Sub
                    Finally
                        'Schließlich wird das Command-Objekt freigegeben.
                        If Not cmd_KABTL Is Nothing Then
                            cmd_KABTL.Dispose()
                        End If
                    End Try

                    ' Both lookups must return a row. If either is empty, a warning names the
                    ' position and the method stops, but the form stays open, unlike the cases
                    ' above.
                    If dtKABPOS.Rows.Count = 0 Or dtKABTL.Rows.Count = 0 Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Zur Position '" & OZ_VORG & "' fehlen Positions- oder Teilleistungsdaten.")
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

                    ' The position-level and row-level FAK and LEI values are combined into one
                    ' factor below.
                    fak_rabpo = iBSDec(dtKABTL.Rows(0).Item("FAK"))
                    lei_rabpo = iBSDec(dtKABTL.Rows(0).Item("LEI"))
                    ' A zero LEI is treated as 1 so the later division cannot divide by zero. The
                    ' same applies to the row-level LEI below.
                    If lei_rabpo = 0 Then
                        lei_rabpo = 1
                    End If
                    fak_rabtl = iBSDec(dtKABEKT.Rows(x).Item("FAK"))
                    lei_rabtl = iBSDec(dtKABEKT.Rows(x).Item("LEI"))
                    If lei_rabtl = 0 Then
                        lei_rabtl = 1
                    End If

                    mkof_rabpo = iBSDec(dtKABEKT.Rows(x).Item("KOF"))
                    ' Example: FAK 2 and LEI 0 (becomes 1) on KABTL, FAK 3 and LEI 4 on KABEKT,
                    ' and KOF 1.5 give (2 × 3 × 1.5) / (1 × 4) = 2.25.
                    fakrab = (fak_rabpo * fak_rabtl * mkof_rabpo) / (lei_rabpo * lei_rabtl)
                    ' The factor is rounded to six decimals, with halves rounded away from zero,
                    ' before it enters the cost product.
                    fakrab = Math.Round(fakrab, 6, MidpointRounding.AwayFromZero)

                    '"Gesamt Betriebskosten"
                    bRow("Spalte_08") = Math.Round(iBSDec(dtKABPOS.Rows(0).Item("LV_MENGE")) * fakrab * iBSDec(dtKASGER.Rows(0).Item("LO_STD")), 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")

                    ' STD_MON is the divisor for columns 09 and 11. A zero value is replaced by 1,
                    ' so the costs then appear undivided.
                    If iBSDec(dtKASGER.Rows(0).Item("STD_MON")) = 0 Then
                        kofrab = 1
                    Else
                        kofrab = iBSDec(dtKASGER.Rows(0).Item("STD_MON"))
                    End If

                    'Umlagekosten je Gerät
                    bRow("Spalte_09") = Math.Round(((iBSDec(dtKASGER.Rows(0).Item("AFA")) + iBSDec(dtKASGER.Rows(0).Item("ZINS")) + iBSDec(dtKASGER.Rows(0).Item("STEUER")) + iBSDec(dtKASGER.Rows(0).Item("VERSI"))) / kofrab), 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")
                    ' Example: AFA 100, ZINS 20, STEUER 5, VERSI 5 and STD_MON 160 give 130 / 160
                    ' = 0.8125, shown as 0.81. The total is built from the cell text through
                    ' iBSDec rather than from the unrounded quotient.
                    ergsum2 = ergsum2 + iBSDec(bRow("Spalte_09"))

                    ' FAKTOR_AFA is multiplied by 100 for display. For example, 0.025 is shown as
                    ' 2.50.
                    bRow("Spalte_10") = Math.Round(iBSDec(dtKASGER.Rows(0).Item("FAKTOR_AFA")) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")

                    ' REP uses the same divisor as column 09, and its formatted value is added to
                    ' ergsum3 in the same way.
                    bRow("Spalte_11") = Math.Round(iBSDec(dtKASGER.Rows(0).Item("REP")) / kofrab, 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")
                    ergsum3 = ergsum3 + iBSDec(bRow("Spalte_11"))

                    bRow("Spalte_12") = Math.Round(iBSDec(dtKASGER.Rows(0).Item("FAKTOR_REP")) * 100, 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")
                    bRow("Spalte_13") = ""
                    bRow("Spalte_14") = ""
                    bRow("Spalte_15") = ""


                    ' Column 16 is filled only when LSTG, VERBRAUCH and SCHMIFA are all positive.
                    ' Otherwise the cell stays unset and ergsum4 is unchanged.
                    If iBSDec(dtKASGER.Rows(0).Item("LSTG")) > 0 And iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH")) > 0 And iBSDec(dtKASGER.Rows(0).Item("SCHMIFA")) > 0 Then
                        ' The product of MA, LSTG, VERBRAUCH and SCHMIFA is rounded to two
                        ' decimals. For example, 1.5 × 100 × 0.2 × 1.1 = 33.00.
                        bRow("Spalte_16") = Math.Round(iBSDec(dtKASGER.Rows(0).Item("MA")) * iBSDec(dtKASGER.Rows(0).Item("LSTG")) * iBSDec(dtKASGER.Rows(0).Item("VERBRAUCH")) * iBSDec(dtKASGER.Rows(0).Item("SCHMIFA")), 2, MidpointRounding.AwayFromZero).ToString("###,##0.00")
                        ergsum4 = ergsum4 + iBSDec(bRow("Spalte_16"))
                    End If

                    LLDRUCK.Tables("DATEN").Rows.Add(bRow)

                End If '-SCHLEUSE!!-

                ' The tracking values are updated for every row that passed the repeat and empty
                ' checks, whether or not it met the power threshold.
                zeile = iBSInt(dtKABEKT.Rows(x).Item("TL"))
                TL_VORG = iBSStr(dtKABEKT.Rows(x).Item("STAMM")).Trim

            End If

        Next

        ' The closing totals row carries only columns 07, 09, 11 and 16, and its Verbindung is
        ' left unset, unlike the device rows.
        bRow = LLDRUCK.Tables("DATEN").NewRow
        bRow("Spalte_07") = ergsum1.ToString("###,##0.00")
        bRow("Spalte_09") = ergsum2.ToString("###,##0.00")
        bRow("Spalte_11") = ergsum3.ToString("###,##0.00")
        bRow("Spalte_16") = ergsum4.ToString("###,##0.00")

        LLDRUCK.Tables("DATEN").Rows.Add(bRow)

        '-Summen
        Daten("Summe_07") = ergsum1.ToString("###,##0.00")
        ' The same totals are written into the KOPF row that was already added, so the template
        ' can read them as header variables.
        Daten("Summe_09") = ergsum2.ToString("###,##0.00")
        Daten("Summe_11") = ergsum3.ToString("###,##0.00")
        Daten("Summe_16") = ergsum4.ToString("###,##0.00")
        ' The menu option tsm_Meldung decides whether the number of printed devices is shown
        ' before output.
        If tsm_Meldung.Checked = True Then
            ASKText = ""
            ' The count in this message is Anzahl_Ausdrucke, the number of device rows. The
            ' closing totals row is not included.
            PutItemID(ASKText, "T0", "Es wurden " & "'" & Anzahl_Ausdrucke & "'" & " Geräte gedruckt.")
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

        '*************************************************************
        '*** List & Label Prozedurparameter initialisieren'
        '*************************************************************
        Dim message As String = ""

        ' Any error during output selection or printing is reported here and ends the method
        ' without closing the form.
        Try
            Dim OutType As GL.LLAufruf.CLSAusgabeFormat = GL.LLAufruf.CLSAusgabeFormat.ADIALOG
            ' PDF takes precedence over preview, and printer is used when neither box is checked.
            If CB_PDF.Checked Then
                OutType = GL.LLAufruf.CLSAusgabeFormat.PDF
            Else
                If CB_VOR.Checked Then
                    OutType = GL.LLAufruf.CLSAusgabeFormat.PREVIEW
                Else
                    OutType = GL.LLAufruf.CLSAusgabeFormat.PRINTER
                End If
            End If
            ' The template directory is stored in the shared GLDLLVar settings before the print
            ' call.
            iBSVariable.GLDLLVar.PfadLLVorlagen = DRUCKVORLAGEN

            ' The List & Label project file is the chosen template name with a .LST extension in
            ' DRUCKVORLAGEN.
            Dim Formblatt As String = DRUCKVORLAGEN & "\" & DruckVorlage & ".LST"

            ' Without a project file folder (BAUAKTE_PROJEKT), or with CB_BA unchecked, output
            ' goes to a fixed per-user PDF in TMPDIR that is overwritten on each print.
            If BAUAKTE_PROJEKT = "" Or CB_BA.Checked = False Then
                message = TMPDIR & "KAL603_" & AppVar.BENUTZER & ".PDF"
                ' An existing file must be deleted first. A failed delete is taken as the file
                ' being held open.
                If File.Exists(message) Then
                    Try
                        File.Delete(message)
                    Catch ex2 As Exception
                        ' Looks for a process with a main window whose name contains "acrord32"
                        ' and asks whether to end it. If no such process is found, the loop ends
                        ' and the second delete is tried anyway.
                        For Each p As Process In Process.GetProcesses()
                            If p.MainWindowHandle <> IntPtr.Zero Then
                                If p.ProcessName.ToLower.IndexOf("acrord32") >= 0 Then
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
                                    ' A result of 1 kills the process and waits half a second for
                                    ' the file to be released. Any other answer ends the print.
                                    If DollarStatus = 1 Then
                                        p.Kill()
                                        ' The 500 ms pause gives the ended process time to release
                                        ' the file before the second delete attempt.
                                        Thread.Sleep(500)
                                        Exit For
                                    Else
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next
                    End Try
                    ' A second failure aborts with an error dialog, so printing never writes over
                    ' a file that is still locked.
                    Try
                        File.Delete(message)
                    Catch ex2 As Exception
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
                ' Builds a timestamp with each month, day, hour, minute and second part padded to
                ' two digits (for example, a month of 3 becomes "03"), giving
                ' year_MM_dd__HH_mm_ss.
                Dim l As Integer = 0
                Dim M As String = Date.Now.Month.ToString
                l = M.Length
                If l = 1 Then : M = "0" & M : End If
                Dim j As String = Date.Now.Day.ToString
                l = j.Length
                If l = 1 Then : j = "0" & j : End If
                Dim h As String = Date.Now.Hour.ToString
                l = h.Length
                If l = 1 Then : h = "0" & h : End If
                Dim n As String = Date.Now.Minute.ToString
                l = n.Length
                If l = 1 Then : n = "0" & n : End If
                Dim s As String = Date.Now.Second.ToString
                l = s.Length
                If l = 1 Then : s = "0" & s : End If
                Dim zeit As String = Date.Now.Year.ToString & "_" & M & "_" & j & "__" & h & "_" & n & "_" & s
                ' The project-folder file name combines the timestamp, the word Zuschlagsfaktoren
                ' and the user name in brackets, with no extension, so every print gets its own
                ' file.
                message = BAUAKTE_PROJEKT & "\" & zeit & "_Zuschlagsfaktoren_[" & AppVar.BENUTZER & "]"
                ' The project folder is created if it does not exist yet, before the file is
                ' written.
                If Not Directory.Exists(BAUAKTE_PROJEKT) Then
                    Directory.CreateDirectory(BAUAKTE_PROJEKT)
                End If
            End If

            ' The wait cursor and status text are set before the possibly slow hand-over to List &
            ' Label.
            Cursor.Current = Cursors.WaitCursor
            iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
            Me.Refresh()
            '************************************************************
            '*** List & Label Ausdruck
            '************************************************************
            If LLDesignerAufrufen = True Then
                ' In designer mode the template is opened for editing with Formblatt, and the
                ' prepared DataSet is not printed.
                L_LLDESIGNER("", Formblatt)
            Else
                iBS_SetStatusText("Übergabe des Druckes aktiv. Einen Moment bitte...")
                Me.Refresh()

                ' Starten receives the license, user, template path, the DataSet with KOPF as the
                ' driving table, the output type and the target in message. A False result shows
                ' an error dialog.
                Dim aufruf As New GL.LLAufruf()
                If aufruf.Starten(iBSVariable.GLDLLVar.LL_LicensingInfo, iBSVariable.GLDLLVar.Benutzer, Formblatt, LLDRUCK, _
                                  "KOPF", combit.Reporting.LlProject.List, combit.Reporting.LlAutoMasterMode.AsVariables, _
                                  OutType, message) = False Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Fehler beim Erzeugen der Druckdatei (Vorhandensein des Verzeichnisses?/Dateizugriff?/Berechtigung?)")
                    PutItemID(ASKText, "T1", "")
                    ' The value of message after Starten is shown in T2, so the user sees the
                    ' target path or text related to the failure.
                    PutItemID(ASKText, "T2", message)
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
            End If
        Catch ex As Exception
            ' Errors from the output stage are handed to GL.Fehlermeldung with the stack trace,
            ' and the method ends normally.
            Dim st As New StackTrace()
            Dim fm As New GL.Fehlermeldung(st, ex, False, "")
        End Try
    End Sub

#End Region


End Class
