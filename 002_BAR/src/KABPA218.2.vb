' Builds a two-level list of EKT positions for the grid EKANZ and for printing. It runs one of
' several KABEKT queries, picked by the STAMM menu switch and by KA_Liste. It then walks the
' sorted rows, writing a detail row into the EKT table for each record. A summary row goes into
' the SUM table whenever STAMM, BEZ or KA changes. Afterwards it fills units from master data,
' drops summary rows by threshold or zero, and links SUM to EKT by BEZ. The method relies on form
' state that must be set beforehand: KaVon/KaBis or KA_Liste, PR_FIRMA, PROJEKT_NR and
' dtKABKOA_ALLE. It leaves dtKABEKT, HITS, KaVon and DruckDS changed.
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports infragistics.Documents.Excel
Imports Infragistics.Win
Imports GL

Partial Friend Class KABPA218
    Inherits CYLARIA.ENTW.iBS.iBSForm


#Region "iBS.NET - Source"


	' von FORM: LISTANZEIGE

    Private Sub L_EK_LIST()
        'Für EKT-Select Anzeige im gelernten Style

        EKANZ.Hide()

        ' dtEKT is a form-level table and is reset here to just SNR and BEZ; the grid is bound to
        ' the separate SUM/EKT tables built in DS below.
        dtEKT = New DataTable("EKT")
        dtEKT.Columns.Add("SNR", GetType(String)) 'Stammnummer
        dtEKT.Columns.Add("BEZ", GetType(String)) 'Stamm-Bezeichnung

        Try

            ' DS holds two tables. SUM gets one row per group of consecutive KABEKT rows with
            ' equal STAMM, BEZ and KA, and EKT gets one row per KABEKT record. The two are linked
            ' by a DataRelation near the end so the grid can nest details under summaries.
            Dim DS As New DataSet        'DataSet, das zwei DataTables enthält Summe (MWST usw.) und EKT-Einzelpositionen
            Dim dtSUM As DataTable  'Für Summenstände wie EKO, SKO, AltEK usw. pro Stammes-Nr.
            Dim dtEKT2 As DataTable 'Für EKT Einzelpositionen pro Stammes-Nr. bzw. KA

            dtSUM = New DataTable
            dtSUM.TableName = "SUM"
            dtSUM.Columns.Add("SNR", GetType(String))
            dtSUM.Columns.Add("VOK", GetType(Int32))
            dtSUM.Columns.Add("BEZ", GetType(String))
            dtSUM.Columns.Add("KA_", GetType(String))
            dtSUM.Columns.Add("MEN", GetType(String))
            dtSUM.Columns.Add("ME_", GetType(String))
            dtSUM.Columns.Add("EKO", GetType(String))
            dtSUM.Columns.Add("SKO", GetType(String))
            dtSUM.Columns.Add("ALT", GetType(String))
            dtSUM.Columns.Add("ORG", GetType(String))
            dtSUM.Columns.Add("ART", GetType(String))
            dtSUM.Columns.Add("TAB", GetType(String))
            dtSUM.Columns.Add("DRU", GetType(Boolean)) 'Flag, ob Datensatz für Ausdruck berücksichtigt werden soll.
            DS.Tables.Add(dtSUM)

            dtEKT2 = New DataTable
            dtEKT2.TableName = "EKT"
            dtEKT2.Columns.Add("SNR", GetType(String))
            dtEKT2.Columns.Add("DOZ", GetType(String))
            dtEKT2.Columns.Add("BEZ", GetType(String))
            dtEKT2.Columns.Add("LVM", GetType(String))
            dtEKT2.Columns.Add("ME_", GetType(String))
            dtEKT2.Columns.Add("KTX", GetType(String))
            dtEKT2.Columns.Add("FAK", GetType(String))
            dtEKT2.Columns.Add("KOS", GetType(String))
            dtEKT2.Columns.Add("OZ_", GetType(String))
            dtEKT2.Columns.Add("ART", GetType(String))
            dtEKT2.Columns.Add("TL_", GetType(String))
            dtEKT2.Columns.Add("EK_", GetType(String))
            dtEKT2.Columns.Add("NEP", GetType(String))
            DS.Tables.Add(dtEKT2)


            ' The grid is detached before the tables are rebuilt and is bound again only once DS
            ' is complete.
            EKANZ.DataSource = Nothing
            StartMerker = False
            iBS_SetStatusText("Datenbankabfrage aktiv...")
            Me.Refresh()

            'Blättern über StammNummer ASC, BEZ ASC, OZ ASC

            Using cmd As New Odbc.OdbcCommand
                'DatenArray dtKABEKT mit Daten über KABEKT laden über Variablen KaVon und KaBis bzw. soll anschliessend anhand dieser Daten eine Datagridanzeige gefüllt werden
                'Mit der Abfrage werden sogar schon die Selektionsmerkmale auf Vorhandensein überprüft       


                'Top-Select nach Stammes-Nr.

                cmd.Parameters.Clear()

                ' Only one of the query branches below runs per call, so the single Clear above
                ' leaves exactly the parameters of that branch on the reused command.
                If tsm_STAMM.Checked Then
                    Try
                        'Select-Anweisung Ad-Hoc für dieses Programm und diese Aufgabe per Hand zusammengestellt
                        cmd.Connection = cnnPGMKAIBS
                        cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND KA >= ? AND KA <= ? AND STAMM > ? ORDER BY STAMM ASC, BEZ ASC, OZ ASC"

                        ' ODBC binds "?" placeholders by position, not by name, so the two
                        ' parameters both named "KA" are fine, but the order of the Add calls must
                        ' match the order of the placeholders in the SQL text.
                        cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                        cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                        cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaVon
                        cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaBis
                        ' Compared with STAMM > ' ', rows whose stamm number is blank fall out, so
                        ' this mode lists only records that carry a stamm number.
                        cmd.Parameters.Add("STAMM", Odbc.OdbcType.Char).Value = " " 'In diesem Fall bei Stammnummern " " ausschliessen

                        cmd.CommandType = CommandType.Text

                        daKABEKT.SelectCommand = cmd

                        dtKABEKT = New DataTable
                        daKABEKT.Fill(dtKABEKT)

                        ' Every branch stops here on an empty result. That guarantees at least one
                        ' row when the grouping code later reads dtKABEKT.Rows(0) without a check.
                        If dtKABEKT.Rows.Count = 0 Then
                            ASKText = ""
                            PutItemID(ASKText, "T0", "Keine EKT's mit der gewählten Kostenart '" & DD_KAFI.Value & "' im Projekt vorhanden oder es sind keine Stammnummern vorhanden!")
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
                            DD_KAFI.Focus()
                            Exit Sub
                        End If

                        ' HITS is the loop bound for the row walk below and also sizes the
                        ' progress bar started by L_PB_ANZ("EIN", ...), which UPB.PerformStep
                        ' advances once per row.
                        HITS = dtKABEKT.Rows.Count
                        ANZ_OZ.Value = HITS

                        L_PB_ANZ("EIN", HITS) '<PROGRESS>
                    Catch ex As Exception
                        Dim ST As New StackTrace
                        Dim FM As New Fehlermeldung(ST, ex, False)
                        Exit Sub
                    End Try
                Else
                    ' Indexing KA_Liste throws if the array is Nothing or empty; the catch turns
                    ' both cases into an empty KaBez, which selects the plain range query below.
                    Dim KaBez As String = ""
                    Try
                        KaBez = KA_Liste(0)
                    Catch ex2 As Exception
                        KaBez = ""
                    End Try

                    ' A blank first entry means no explicit KA list was chosen, so the query falls
                    ' back to the KaVon..KaBis range, this time without excluding blank stamm
                    ' numbers.
                    If iBSStr(KaBez).Trim = "" Then 'Wenn keine KA-Liste vorhanden ist

                        'Select-Anweisung Ad-Hoc für dieses Programm und diese Aufgabe per Hand zusammengestellt
                        Try
                            cmd.Connection = cnnPGMKAIBS
                            cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND KA >= ? AND KA <= ? ORDER BY STAMM ASC, BEZ ASC, OZ ASC"

                            cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                            cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                            cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaVon
                            cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KaBis

                            cmd.CommandType = CommandType.Text

                            daKABEKT.SelectCommand = cmd

                            dtKABEKT = New DataTable
                            daKABEKT.Fill(dtKABEKT)

                            If dtKABEKT.Rows.Count = 0 Then
                                ASKText = ""
                                PutItemID(ASKText, "T0", "Keine EKT's mit der gewählten Kostenart '" & DD_KAFI.Value & "' im Projekt vorhanden!")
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
                                DD_KAFI.Focus()
                                Exit Sub
                            End If

                            HITS = dtKABEKT.Rows.Count
                            ANZ_OZ.Value = HITS

                            L_PB_ANZ("EIN", HITS) '<PROGRESS>
                        Catch ex As Exception
                            Dim ST As New StackTrace
                            Dim FM As New Fehlermeldung(ST, ex, False)
                            Exit Sub
                        End Try


                    Else

                        Try
                            'Select-Anweisung Ad-Hoc für dieses Programm und diese Aufgabe per Hand zusammengestellt
                            cmd.Connection = cnnPGMKAIBS

                            ' The KA list picks the SQL by its length: two, three or four entries
                            ' get matching OR clauses. Any other length takes the five-value query
                            ' in the Else branch, which reads KA_Liste(0) through KA_Liste(4).
                            If KA_Liste.Length = 2 Then
                                ' List queries sort by KA first. As a result, all rows of one cost
                                ' type are contiguous, and the group break below changes KA at
                                ' most once per cost type.
                                cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND (KA = ? OR KA = ?) ORDER BY KA, STAMM ASC, BEZ ASC, OZ ASC"
                                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(0)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(1)

                                cmd.CommandType = CommandType.Text

                                daKABEKT.SelectCommand = cmd

                                dtKABEKT = New DataTable
                                daKABEKT.Fill(dtKABEKT)

                                If dtKABEKT.Rows.Count = 0 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Keine EKT's mit den gewählten Kostenarten:")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", KA_Liste(0) & " | " & KA_Liste(1))
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "gefunden!?")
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
                                    ' On an empty list result the KA list text box is cleared
                                    ' instead of focusing DD_KAFI as the range branches do.
                                    tstb_KA.Text = ""
                                    Exit Sub
                                End If

                            ElseIf KA_Liste.Length = 3 Then
                                cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND (KA = ? OR KA = ? OR KA = ?) ORDER BY KA, STAMM ASC, BEZ ASC, OZ ASC"
                                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(0)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(1)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(2)

                                cmd.CommandType = CommandType.Text

                                daKABEKT.SelectCommand = cmd

                                dtKABEKT = New DataTable
                                daKABEKT.Fill(dtKABEKT)

                                If dtKABEKT.Rows.Count = 0 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Keine EKT's mit den gewählten Kostenarten:")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", KA_Liste(0) & " | " & KA_Liste(1) & " | " & KA_Liste(2))
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "gefunden!?")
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
                                    tstb_KA.Text = ""
                                    Exit Sub
                                End If

                            ElseIf KA_Liste.Length = 4 Then
                                cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND (KA = ? OR KA = ? OR KA = ? OR KA = ?) ORDER BY KA, STAMM ASC, BEZ ASC, OZ ASC"
                                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(0)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(1)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(2)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(3)

                                cmd.CommandType = CommandType.Text

                                daKABEKT.SelectCommand = cmd

                                dtKABEKT = New DataTable
                                daKABEKT.Fill(dtKABEKT)

                                If dtKABEKT.Rows.Count = 0 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Keine EKT's mit den gewählten Kostenarten:")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", KA_Liste(0) & " | " & KA_Liste(1) & " | " & KA_Liste(2) & " | " & KA_Liste(3))
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "gefunden!?")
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
                                    tstb_KA.Text = ""
                                    Exit Sub
                                End If

                            Else
                                cmd.CommandText = "SELECT * FROM KABEKT WHERE FIRMA = ? AND PROJEKT = ? AND (KA = ? OR KA = ? OR KA = ? OR KA = ? OR KA = ?) ORDER BY KA, STAMM ASC, BEZ ASC, OZ ASC"
                                cmd.Parameters.Add("FIRMA", Odbc.OdbcType.Int).Value = PR_FIRMA
                                cmd.Parameters.Add("PROJEKT", Odbc.OdbcType.Char).Value = PROJEKT_NR
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(0)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(1)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(2)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(3)
                                cmd.Parameters.Add("KA", Odbc.OdbcType.Char).Value = KA_Liste(4)

                                cmd.CommandType = CommandType.Text

                                daKABEKT.SelectCommand = cmd

                                dtKABEKT = New DataTable
                                daKABEKT.Fill(dtKABEKT)

                                If dtKABEKT.Rows.Count = 0 Then
                                    ASKText = ""
                                    PutItemID(ASKText, "T0", "Keine EKT's mit den gewählten Kostenarten:")
                                    PutItemID(ASKText, "T1", "")
                                    PutItemID(ASKText, "T2", KA_Liste(0) & " | " & KA_Liste(1) & " | " & KA_Liste(2) & " | " & KA_Liste(3) & " | " & KA_Liste(4))
                                    PutItemID(ASKText, "T3", "")
                                    PutItemID(ASKText, "T4", "gefunden!?")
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
                                    tstb_KA.Text = ""
                                    Exit Sub
                                End If
                            End If

                            HITS = dtKABEKT.Rows.Count
                            ANZ_OZ.Value = HITS


                            L_PB_ANZ("EIN", HITS) '<PROGRESS>
                        Catch ex As Exception
                            Dim ST As New StackTrace
                            Dim FM As New Fehlermeldung(ST, ex, False)
                            Exit Sub
                        End Try
                    End If
                End If
            End Using

            ' Cleared again, since the grid must not show the old DataSet while the long row walk
            ' runs under the wait cursor.
            EKANZ.DataSource = Nothing
            Cursor.Current = Cursors.WaitCursor

            'Schalter
            Dim ZA As Integer = 0
            Dim vok As Integer = 0
            Dim tl As Integer = 0
            Dim nr As Integer = 0
            Dim tab As Integer = 0
            Dim men As Decimal = 0
            Dim EKO As Decimal = 0
            Dim pek As Decimal = 0
            Dim SKO As Decimal = 0
            Dim fak As Decimal = 0
            Dim kof As Decimal = 0
            Dim lei As Decimal = 0
            Dim altek As Decimal = 0
            Dim EKOHS As Decimal = 0


            Dim KATEXT As String = ""
            Dim LANZ As String = ""
            Dim PEKANZ As String = ""
            Dim KAANZ As String = ""
            Dim SKOANZ As String = ""
            Dim TABA As String = ""

            ' The current group is seeded from the first row so that row 0 matches itself in the
            ' group-break test and no empty summary row is written before it.
            Dim Nr1 As String = iBSStr(dtKABEKT.Rows(0).Item("STAMM")).Trim 'StammNr
            Dim Bez1 As String = iBSStr(dtKABEKT.Rows(0).Item("BEZ")).Trim 'Stamm-Bezeichnung
            Dim ME1 As String = iBSStr(dtKABEKT.Rows(0).Item("ME")).Trim 'Stamm-Mengeneinheit

            ' KaVon, the lower bound read by the range queries, is reused from here on as the KA
            ' of the current group. After the method returns it holds the KA of the last group.
            KaVon = iBSStr(dtKABEKT.Rows(0).Item("KA")).Trim 'vorbelegung

            iBS_SetStatusText("Einlesen der EKT's aktiv...")
            Me.Refresh()
            For A As Integer = 0 To HITS - 1
                UPB.PerformStep()

                ' Status text is refreshed only every 100 rows. For example, at A = 100 with 2500
                ' rows it shows "['100' von'2500']"; at A = 0 nothing is shown because of the A >
                ' 0 test.
                ZA = A Mod 100
                If ZA = 0 And A > 0 Then
                    iBS_SetStatusText("Einlesen der EKT's ['" & A & "' von'" & dtKABEKT.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                End If

                Dim KA As String = iBSStr(dtKABEKT.Rows(A).Item("KA")).Trim 'Kostenart
                Dim KABI As Integer = 0 'Dient als Index für dtKABKOA_ALLE und als Positionsmerker für Summe
                Dim KABF_MIT As Boolean = True
                Dim KABL_MIT As Boolean = True
                ' KABI is passed to KAS210_LEKA and is then used as the row index into
                ' dtKABKOA_ALLE for this row's KBEZ, MIT_FAK, MIT_LEI and ART.
                KAS210.KAS210_LEKA("A", KA, KABI) 'Suche Index des OK und lese einiges aus

                ' KAANZ is rebuilt as KA, a hyphen and the cost type's KBEZ on every row, so after
                ' the loop it holds that combined text for the last row.
                KAANZ = KA & "-" & iBSStr(dtKABKOA_ALLE.Rows(KABI).Item("KBEZ")).Trim 'SummenBlatt

                ' The two flags are handed to L_MENGE below together with the factor and output
                ' values.
                If iBSBool(dtKABKOA_ALLE.Rows(KABI).Item("MIT_FAK")) = True Then KABF_MIT = True Else KABF_MIT = False
                If iBSBool(dtKABKOA_ALLE.Rows(KABI).Item("MIT_LEI")) = True Then KABL_MIT = True Else KABL_MIT = False

                ' A group ends when STAMM, BEZ or KA differs from the current group. Bez1 is
                ' refreshed on every row, so BEZ is compared with the previous row. For example,
                ' rows (10,A,100), (10,A,100), (10,B,100) give one SUM row for 10/A with VOK 2
                ' when the third row is reached.
                If Nr1 = iBSStr(dtKABEKT.Rows(A).Item("STAMM")).Trim And Bez1 = iBSStr(dtKABEKT.Rows(A).Item("BEZ")).Trim And KaVon = iBSStr(dtKABEKT.Rows(A).Item("KA")).Trim Then
                Else
                    'SummenEintrag für EKT-Summen-Tabelle
                    Select Case iBSStr(dtKABKOA_ALLE.Rows(tab).Item("KAART")).Trim
                        Case "M", "G", "L"
                            TABA = iBSStr(dtKABKOA_ALLE.Rows(tab).Item("KAART")).Trim
                        Case Else
                            TABA = ""
                    End Select

                    ' This writes the group that just ended, so it must run before Nr1, KaVon and
                    ' the totals are reset. Values are matched by position to the SUM columns SNR,
                    ' VOK, BEZ, KA_, MEN, ME_, EKO, SKO, ALT, ORG, ART, TAB, DRU. A column added
                    ' or moved there must be mirrored here and in the final Add after the loop.
                    ' TABA holds the table kind of the group that just ended.
                    dtSUM.Rows.Add(Nr1, vok, Bez1, KaVon, men.ToString("###,###,##0.000"),
                                   ME1, SKO.ToString("###,###,##0.00"), EKO.ToString("###,###,##0.00"),
                                   SKO.ToString("###,###,##0.00"), EKOHS.ToString("###,###,##0.00"), "SUM", TABA, True)

                    ' Only Nr1, KaVon, men, EKO and vok are reset for the new group. SKO is
                    ' overwritten on every row anyway, while EKOHS keeps its value across groups.
                    Nr1 = iBSStr(dtKABEKT.Rows(A).Item("STAMM")).Trim
                    men = 0
                    EKO = 0
                    vok = 0
                    KaVon = iBSStr(dtKABEKT.Rows(A).Item("KA")).Trim
                    KAANZ = KaVon
                    men = 0
                    EKO = 0
                    vok = 0
                End If

                ' vok counts the records of the current group and becomes the VOK column; after a
                ' reset it restarts at 1 for the row that opened the group.
                vok += 1
                Bez1 = iBSStr(dtKABEKT.Rows(A).Item("BEZ")).Trim
                ME1 = iBSStr(dtKABEKT.Rows(A).Item("ME")).Trim

                PEKANZ = iBSStr(dtKABEKT.Rows(A).Item("OZ"))
                tl = iBSInt(dtKABEKT.Rows(A).Item("TL"))
                nr = iBSInt(dtKABEKT.Rows(A).Item("NR"))

                SKOANZ = iBSStr(dtKABEKT.Rows(A).Item("RAF")).Trim 'Rahmen-EinzelAngebotsNr.


                ' With the KOF switch on, the cost is KOS times KOF rounded to two places away
                ' from zero. For example, KOS 12.345 and KOF 1.5 give 18.5175, which becomes
                ' 18.52. If KOF is 0, STD is used instead.
                If tsm_KOF.Checked Then
                    If iBSDec(dtKABEKT.Rows(A).Item("KOF")) = 0.0 Then
                        SKO = iBSDec(dtKABEKT.Rows(A).Item("STD"))
                    Else
                        SKO = Math.Round(iBSDec(dtKABEKT.Rows(A).Item("KOS")) * iBSDec(dtKABEKT.Rows(A).Item("KOF")), 2, MidpointRounding.AwayFromZero)
                    End If
                Else
                    ' Without the KOF switch, KOS is taken as is and STD is the fallback when KOS
                    ' is 0.
                    SKO = iBSDec(dtKABEKT.Rows(A).Item("KOS"))
                    If SKO = 0 Then SKO = iBSDec(dtKABEKT.Rows(A).Item("STD"))
                End If

                fak = iBSDec(dtKABEKT.Rows(A).Item("FAK"))

                kof = iBSDec(dtKABEKT.Rows(A).Item("KOF"))

                lei = iBSDec(dtKABEKT.Rows(A).Item("LEI")) 'Leistung je Stunde
                ' A zero output per hour is replaced by 1 before it is passed to L_MENGE.
                If lei = 0 Then lei = 1

                'Anmerkung: Bei Regie-Std. ist KOF immer 0!

                'AddNew-Dataset EKT-Einzelnachweis mit Infos

                Dim xkos As Decimal
                ' The cost shown in the detail row's KOS column depends on the cost type's ART.
                ' For "S" it is STD with four decimals; otherwise it is KOS with two. This value
                ' replaces whatever SKOANZ held before.
                If iBSStr(dtKABKOA_ALLE.Rows(KABI).Item("ART")).Trim = "S" Then
                    xkos = iBSDec(dtKABEKT.Rows(A).Item("STD"))
                    SKOANZ = xkos.ToString("###,###,##0.0000")
                Else
                    xkos = iBSDec(dtKABEKT.Rows(A).Item("KOS"))
                    SKOANZ = xkos.ToString("###,###,##0.00")
                End If

                ' roBAFAK and roBALEI start empty for each row and are filled through L_MENGE.
                ' This method only resets men and EKO, so any running group totals for the SUM row
                ' come from L_MENGE.
                Dim roBAFAK As String = ""
                Dim roBALEI As String = ""

                'Übergabewerte von EKT, Rückgabewerte
                L_MENGE(PEKANZ, tl, men, pek, SKO, EKO, fak, lei, kof, roBAFAK, LANZ, altek, KABF_MIT, KABL_MIT, roBALEI)

                ' The OZ of the row is passed to KAS113_LSHIFT together with the G_ globals.
                ' G_DROZ, read after this call, becomes the DOZ column of the detail row.
                KAS113.KAS113_LSHIFT(iBSStr(dtKABEKT.Rows(A).Item("OZ")).Trim, G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND,
                                     G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)

                ' Values are matched by position to the EKT columns SNR, DOZ, BEZ, LVM, ME_, KTX,
                ' FAK, KOS, OZ_, ART, TL_, EK_, NEP. Nr1 here already belongs to the group of this
                ' row, because the group break above ran first.
                dtEKT2.Rows.Add(Nr1, G_DROZ, Bez1, altek.ToString("###,###,##0.000"),
                                roBAFAK, LANZ, fak.ToString("###,###,##0.000000"), SKOANZ, PEKANZ, "EKT", tl, nr, roBALEI)

                ' tab keeps the cost-type index of the previous row for the next iteration's group
                ' break, and of the last row once the loop ends.
                tab = KABI 'Index OK für Letzte KA und Aufbewahrung für LabelEbene 5


            Next A

            'Stammdaten der letzten KA lesen und Tabellenart merken
            TABA = ""
            ' Only the last group reads master data here: for "M" this also fills EKOHS, which
            ' goes into the ORG column of the final SUM row.
            If iBSStr(dtKABKOA_ALLE.Rows(tab).Item("KAART")).Trim = "M" Then
                L_LESE_KASMAT(Nr1, EKOHS, ME1)
                TABA = "M"
            ElseIf iBSStr(dtKABKOA_ALLE.Rows(tab).Item("KAART")).Trim = "G" Then
                L_LESE_KASGER(Nr1, ME1)
                TABA = "G"
            ElseIf iBSStr(dtKABKOA_ALLE.Rows(tab).Item("KAART")).Trim = "L" Then
                L_LESE_KASLON(Nr1, ME1)
                TABA = "L"
            End If

            ' This writes the last group, which the loop never closes. Unlike the rows added in
            ' the loop, KA_ gets KAANZ, the last row's KA joined to its KBEZ, instead of KaVon.
            dtSUM.Rows.Add(Nr1, vok, Bez1, KAANZ, men.ToString("###,###,##0.000"),
                           ME1, SKO.ToString("###,###,##0.00"), EKO.ToString("###,###,##0.00"),
                           SKO.ToString("###,###,##0.00"), EKOHS.ToString("###,###,##0.00"), "SUM", TABA, True)


            'Setzen Mengeneinheit über LookUp  

            For B As Integer = 0 To DS.Tables.Item("SUM").Rows.Count - 1
                ' The unit of every SUM row is looked up again from the master table named by its
                ' TAB value. Rows with TAB "" keep the unit from their last KABEKT row.
                Nr1 = iBSStr(DS.Tables.Item("SUM").Rows(B).Item("SNR")).Trim

                ' Rows without a stamm number have no master record to look up and are skipped.
                If Nr1 = "" Then Continue For

                Dim TAB1 As String = iBSStr(DS.Tables.Item("SUM").Rows(B).Item("TAB")).Trim
                If TAB1 = "M" Then
                    ME1 = ""
                    Dim ALTEK_AFR_Alle As Decimal = 0

                    ' A separate variable receives the second argument so that EKOHS is not
                    ' changed by this lookup.
                    L_LESE_KASMAT(Nr1, ALTEK_AFR_Alle, ME1)

                    ' The unit is only overwritten when the lookup returned one; an empty result
                    ' keeps the unit taken from KABEKT.
                    If ME1 <> "" Then
                        DS.Tables.Item("SUM").Rows(B).Item("ME_") = ME1
                    End If
                ElseIf TAB1 = "G" Then
                    ME1 = ""
                    L_LESE_KASGER(Nr1, ME1)
                    If ME1 <> "" Then
                        DS.Tables.Item("SUM").Rows(B).Item("ME_") = ME1
                    End If
                ElseIf TAB1 = "L" Then
                    ME1 = ""
                    L_LESE_KASLON(Nr1, ME1)
                    If ME1 <> "" Then
                        DS.Tables.Item("SUM").Rows(B).Item("ME_") = ME1
                    End If
                End If

            Next B

            'Nur EKT's anzeigen, wo SKO grösser als der angegebene Betrag (BAGRENZ) ist

            If iBSDec(BAGRENZ.Value) = 0 Then
                LB_ANZ_B.Visible = False
            Else
                Dim B, GR As Integer

                ' B is the number of summary rows before filtering, used for the label text.
                B = dtSUM.Rows.Count 'Gesamt-Anzahl vor Bereinigung
                GR = 0
                ' Deleting a row that is still in the Added state removes it from the table at
                ' once, so the loops run backwards to keep the remaining indexes valid.
                For D As Integer = dtSUM.Rows.Count - 1 To 0 Step -1
                    If iBSDec(dtSUM.Rows.Item(D).Item("SKO")) <= iBSDec(BAGRENZ.Value) Then
                        For F As Integer = dtEKT2.Rows.Count - 1 To 0 Step -1
                            ' Detail rows are matched to the dropped summary row only by BEZ, so
                            ' every EKT row with that BEZ is removed, whatever its SNR or KA.
                            If iBSStr(dtEKT2.Rows.Item(F).Item("BEZ")).Trim = iBSStr(dtSUM.Rows.Item(D).Item("BEZ")).Trim Then
                                dtEKT2.Rows.Item(F).Delete()
                            End If
                        Next F

                        dtSUM.Rows.Item(D).Delete()
                        GR += 1
                    End If
                Next D

                If GR > 0 Then
                    LB_ANZ_B.Visible = True
                    ' The label shows the total before filtering and the number removed. For
                    ' example, 40 summary rows with 7 removed give "  (40 | 7)".
                    LB_ANZ_B.Text = "  (" & B.ToString("##0") & " | " & GR.ToString("##0") & ")"
                End If
            End If

            'Nur EKT's anzeigen, wo SKO <> 0 (CB_0)
            If CB_0.Checked = False Then
                LB_ANZ_0.Visible = False
            Else
                Dim B, GR As Integer

                ' This pass runs after the threshold pass, so B counts only the rows that pass
                ' left over.
                B = dtSUM.Rows.Count  'Gesamt-Anzahl vor Bereinigung
                GR = 0
                For D As Integer = dtSUM.Rows.Count - 1 To 0 Step -1
                    If iBSDec(dtSUM.Rows.Item(D).Item("SKO")) = 0 Then
                        For F As Integer = dtEKT2.Rows.Count - 1 To 0 Step -1
                            If iBSStr(dtEKT2.Rows.Item(F).Item("BEZ")).Trim = iBSStr(dtSUM.Rows.Item(D).Item("BEZ")).Trim Then
                                dtEKT2.Rows.Item(F).Delete()
                            End If
                        Next F

                        dtSUM.Rows.Item(D).Delete()
                        GR += 1
                    End If
                Next D

                If GR > 0 Then
                    LB_ANZ_0.Visible = True
                    LB_ANZ_0.Text = "  (" & B.ToString("##0") & " | " & GR.ToString("##0") & ")"
                End If
            End If


            'Jetzt DS mit den Tabellen SUM und EKT mit Relationship verbinden
            Try
                Dim SUM_BEZ(0) As DataColumn
                SUM_BEZ(0) = DS.Tables("SUM").Columns("BEZ")

                Dim SUM_EKT(0) As DataColumn
                SUM_EKT(0) = DS.Tables("EKT").Columns("BEZ")

                Dim SUM_EKT_REL As DataRelation
                ' The relation has no constraints, so duplicate BEZ values in SUM do not make Add
                ' throw. If Add throws for another reason, the empty catch lets the grid get DS
                ' without nesting.
                SUM_EKT_REL = New DataRelation("S1_S0", SUM_BEZ, SUM_EKT, False)

                ' The relation links summary rows to detail rows by BEZ, not by SNR. It is created
                ' without constraints, so SUM.BEZ need not be unique and an EKT.BEZ need not exist
                ' in SUM.
                DS.Relations.Add(SUM_EKT_REL)
            Catch ex As Exception
            End Try

            EKANZ.DataSource = DS
            DruckDS = New DataSet
            ' DruckDS ends up referring to the same DataSet as the grid, not a copy, so changes
            ' made through it are also seen in EKANZ.
            DruckDS = DS

            ' With CB_OPR checked, EKO and SKO are blanked in every summary row; because of the
            ' shared DataSet this affects both the grid and the print data.
            If CB_OPR.Checked = True Then
                For Z As Integer = 0 To DruckDS.Tables("SUM").Rows.Count - 1
                    DruckDS.Tables("SUM").Rows(Z).Item("EKO") = ""
                    DruckDS.Tables("SUM").Rows(Z).Item("SKO") = ""
                Next
            End If

            ' The expand toggle button is set to match whether the grid rows were expanded, so the
            ' button reflects the grid after a reload.
            If EKTAnzeige = True Then
                EKANZ.Rows.ExpandAll(True)
                tsb_EXPAND.CheckState = CheckState.Checked
            Else
                tsb_EXPAND.CheckState = CheckState.Unchecked
            End If


            iBS_SetStatusText("Fertig")
            Me.Refresh()

            EKANZ.Show()
            EKANZ.Focus()
            Cursor.Current = Cursors.Arrow

            ' Ends the progress display started with L_PB_ANZ("EIN", HITS) after the query.
            L_PB_ANZ("AUS", 0) '<PROGRESS>

        Catch ex As Exception
            Dim ST As New StackTrace
            Dim FM As New Fehlermeldung(ST, ex, False)
        Finally

        End Try
    End Sub
#End Region

End Class
