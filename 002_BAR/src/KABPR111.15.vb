' Fills the STANZ grid with a two-level view of KABPRO projects, grouped either by the project's
' STATUS (L_PR_ST) or by the name in BAUHERR (L_PR_AG). Each method builds a DataSet with a group
' table GRU and a project table TL. It fills GRU from one query and TL from a project query, links
' them with the relation GNR_TNR, then binds the set to STANZ and hides PRANZ. The project query
' has the same shape in both methods: with pr_nuka set it keeps projects where the current user is
' KALKULATOR or BAUFUEHRER; otherwise it applies five number ranges and five status ranges from
' the pr_von/pr_bis/pr_sta fields. Both methods reuse the form's daKABPRO adapter, overwrite
' dtKABPRO and HITS, and drive the UPB progress bar through L_PB_ANZ.
Imports System.Data.Odbc
Imports GL
Imports CYLARIA.ENTW.iBS

Partial Friend Class KABPR111
    Inherits iBSForm

    ''' <summary>
    ''' Status view: one group per status definition in KASPST plus an "Ohne Status" group with key
    ''' "0"; each selected project is placed under the group whose key equals its trimmed STATUS.
    ''' </summary>
    Private Sub L_PR_ST()
        Dim KEY_PR As String
        Dim BEZ_PR As String
        Dim RBEZ_PR As String
        Dim dsKABPRO As New DataSet
        Dim dtGRU As DataTable
        Dim dtTL As DataTable
        Dim keysi As DataColumn()
        Dim keysi1 As DataColumn()
        Dim KCMDA2 As OdbcCommand
        Dim parentRelation As DataRelation
        iBS_SetStatusText("Einlesen Projekte aktiv...")
        Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        dsKABPRO = New DataSet
        'GRUPPENZEILE
        dtGRU = New DataTable
        ' GRU has one row per group; GNR is the key that TL rows point to, BEZ is the caption
        ' shown for the group.
        dtGRU.TableName = "GRU"
        dtGRU.Columns.Add("GNR", GetType(String))
        dtGRU.Columns.Add("BEZ", GetType(String))
        dsKABPRO.Tables.Add(dtGRU)
        'TEILNEHMERZEILE
        dtTL = New DataTable
        ' TL has one row per project; GNR must equal some GNR in GRU, TNR carries the project
        ' number and BEZ the display text.
        dtTL.TableName = "TL"
        dtTL.Columns.Add("GNR", GetType(String))
        dtTL.Columns.Add("TNR", GetType(String))
        dtTL.Columns.Add("BEZ", GetType(String))
        dsKABPRO.Tables.Add(dtTL)
        'STATUS AUS KASPST LESEN
        KCMDA2 = New OdbcCommand
        KCMDA2.Parameters.Clear()
        Try
            KCMDA2.Connection = cnnPGMKAIBS
            ' Status definitions are read for ST_FIRMA, not PR_FIRMA; STATUS is compared as a
            ' character value, so only keys that sort after "0" are returned, in key order, and
            ' each becomes a group.
            KCMDA2.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS > ? ORDER BY STATUS"
            KCMDA2.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
            KCMDA2.Parameters.Add("STATUS", OdbcType.Char).Value = "0"
            KCMDA2.CommandType = CommandType.Text
            daKASPST.SelectCommand = KCMDA2
            dtKASPST = New DataTable
            dtKASPST.Clear()
            daKASPST.Fill(dtKASPST)
            ' Without any status definitions the method shows a notice and returns before loading
            ' projects, so STANZ keeps whatever it showed before.
            If dtKASPST.Rows.Count = 0 Then
                ASKText = ""
                ' Message pattern used throughout: ASKText is rebuilt through PutItemID with the
                ' text in T0 and "OK" in B0, the other slots set empty and DollarStatus zeroed,
                ' and ASK then displays it.
                PutItemID(ASKText, "T0", "Keine Statusdefinitionen vorhanden!")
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
                Exit Sub
            End If
        Catch ex As Exception
            ' On a read error a Fehlermeldung is created from the stack trace and exception and
            ' the method leaves; the Finally still disposes KCMDA2.
            Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            KCMDA2.Dispose()
        End Try
        ' The "0" group is added first so it heads the list; it also receives projects whose
        ' STATUS is literally "0". GNR values must be unique, because adding the relation later
        ' makes GRU.GNR a unique key.
        dtGRU.Rows.Add(New String() {"0", "Ohne Status"})
        For i = 0 To dtKASPST.Rows.Count - 1
            ' Keys are trimmed here and project STATUS is trimmed the same way below, so the match
            ' is exact text equality.
            KEY_PR = iBSStr(dtKASPST.Rows(i)("STATUS")).Trim
            RBEZ_PR = iBSStr(dtKASPST.Rows(i)("BEZEICHNUNG")).Trim
            BEZ_PR = RBEZ_PR
            dtGRU.Rows.Add(New String() {KEY_PR, BEZ_PR})
UC:
        Next i
        'PROJEKTE LESEN
        Dim KCMDA1 As OdbcCommand
        KCMDA1 = New OdbcCommand
        KCMDA1.Parameters.Clear()
        KCMDA1.Connection = cnnPGMKAIBS
        ' With pr_nuka the range fields are ignored and only projects where the current user is
        ' KALKULATOR or BAUFUEHRER are read.
        If pr_nuka = True Then
            ' ODBC binds the ? markers by position, so the order of the Add calls must follow the
            ' markers; the names passed to Add, repeated or not, play no part in binding.
            KCMDA1.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? AND (KALKULATOR = ? OR BAUFUEHRER = ?) ORDER BY NUMMER"
            KCMDA1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            KCMDA1.Parameters.Add("KALULATOR", OdbcType.Char).Value = AppVar.BENUTZER
            KCMDA1.Parameters.Add("BAUFUEHRER", OdbcType.Char).Value = AppVar.BENUTZER
        Else
            Dim STAO1 As String = pr_sta1
            Dim STAU1 As String = pr_sta1
            ' An empty pr_sta1 widens the first status range to "0".."z" by character comparison;
            ' e.g. pr_sta1 "3" gives STATUS >= "3" AND <= "3", so exactly "3". Slots 2 to 5 always
            ' use their value for both bounds, so they only test equality with it.
            If pr_sta1 = "" Then
                STAO1 = "0" : If pr_sta1 = "" Then STAU1 = "z"
            End If
            Dim STAO2 As String = pr_sta2
            Dim STAU2 As String = pr_sta2
            Dim STAO3 As String = pr_sta3
            Dim STAU3 As String = pr_sta3
            Dim STAO4 As String = pr_sta4
            Dim STAU4 As String = pr_sta4
            Dim STAO5 As String = pr_sta5
            Dim STAU5 As String = pr_sta5

            ' AND binds tighter than OR, so each STATUS >= ? AND STATUS <= ? pair forms one range
            ' and the five ranges are ORed. A project must fall within at least one of the five
            ' number ranges and one of the five status ranges.
            KCMDA1.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND ((NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?)) AND ((STATUS >= ?) AND (STATUS <= ?) OR (STATUS >= ?) AND (STATUS <= ?) OR (STATUS >= ?) AND (STATUS <= ?) OR (STATUS >= ?) AND (STATUS <= ?) OR (STATUS >= ?) AND (STATUS <= ?))  ORDER BY NUMMER"
            KCMDA1.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA

            ' Each slot contributes its von/bis pair in order, matching the five NUMMER ranges of
            ' the statement; the status bounds follow after all ten number bounds.
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von1
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis1
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von2
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis2
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von3
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis3
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von4
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis4
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von5
            KCMDA1.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis5

            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAO1
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAU1
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAO2
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAU2
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAO3
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAU3
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAO4
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAU4
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAO5
            KCMDA1.Parameters.Add("STATUS", OdbcType.Char).Value = STAU5
        End If
        Try
            KCMDA1.CommandType = CommandType.Text
            daKABPRO.SelectCommand = KCMDA1
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            ' When no project matches, the method returns here, so neither the relation nor the
            ' binding runs and the previous grid contents stay.
            If dtKABPRO.Rows.Count = 0 Then Exit Sub
            ' The progress bar is prepared for the row count, and UPB advances one step per
            ' project row.
            L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            HITS = dtKABPRO.Rows.Count
            Dim VERGLEICH_ANZ As Integer = 0
            For i = 0 To dtKABPRO.Rows.Count - 1
                UPB.PerformStep()
                ' The status text is refreshed only every 100 rows, e.g. at i = 100, 200, 300,
                ' with Refresh so the label repaints during the loop.
                VERGLEICH_ANZ = i Mod 100
                If VERGLEICH_ANZ = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen der Projekte ['" & i & "' von'" & HITS & "'] aktiv...")
                    Refresh()
                End If
                KEY_PR = iBSStr(dtKABPRO.Rows(i)("STATUS")).Trim
                BEZ_PR = iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim
                RBEZ_PR = iBSStr(dtKABPRO.Rows(i)("KUBEZ1")).Trim
                ' Example: NUMMER "1234", KUBEZ1 "Neubau", KOSTENSTELLE 17 with the menu item
                ' checked gives "1234 [17] Neubau"; with cost centre 0 or the item unchecked it
                ' gives "1234 Neubau".
                If tsm_KOSTENSTELLE.Checked And iBSInt(dtKABPRO.Rows(i)("KOSTENSTELLE")) > 0 Then
                    RBEZ_PR = "[" & iBSStr(dtKABPRO.Rows(i)("KOSTENSTELLE")).Trim & "] " & RBEZ_PR
                End If
                RBEZ_PR = BEZ_PR & " " & RBEZ_PR
                ' A project without status is filed under the "0" group created above.
                If KEY_PR = "" Then
                    dtTL.Rows.Add(New String() {"0", BEZ_PR, RBEZ_PR})
                Else
                    dtTL.Rows.Add(New String() {KEY_PR, BEZ_PR, RBEZ_PR})
                End If
            Next i
        Catch ex As Exception
            Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            KCMDA1.Dispose()
        End Try
        ' Adding the relation with default constraints enforces a unique key on GRU.GNR and a
        ' foreign key on TL.GNR. It throws when a project's status has no matching GRU row (e.g.
        ' status "7" with no "7" in KASPST) or when GRU holds duplicate keys; the notice then
        ' replaces the grid update.
        Try  'Problem einer defekten Datenbank 
            keysi1 = New DataColumn() {dsKABPRO.Tables("gru").Columns("GNR")}
            keysi = New DataColumn() {dsKABPRO.Tables("tl").Columns("GNR")}
            parentRelation = New DataRelation("GNR_TNR", keysi1, keysi)
            dsKABPRO.Relations.Add(parentRelation)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Anzeige nach Status ist nicht vollständig, da es Projekte gibt, deren Status nicht existiert!")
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
            Exit Sub
        End Try
        ' STANZ receives the whole DataSet, both tables plus GNR_TNR, and is shown in place of
        ' PRANZ.
        STANZ.DataSource = dsKABPRO
        STANZ.Show()
        PRANZ.Hide()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        ' The call with "AUS" and 0 closes the progress display started with "EIN".
        L_PB_ANZ("AUS", 0)
    End Sub

    ''' <summary>
    ''' Client view: groups are the distinct non-empty BAUHERR names of the firm's projects, and
    ''' each selected project is placed under the group named by its BAUHERR.
    ''' </summary>
    Private Sub L_PR_AG()
        'Zusätzlicher Modus zur Anzeige der Projekte je Auftraggeber
        Dim KEY_PR As String
        Dim BEZ_PR As String
        Dim RBEZ_PR As String
        Dim dsKABPRO As New DataSet
        Dim dtGRU As DataTable
        Dim dtTL As DataTable
        Dim keysi As DataColumn()
        Dim keysi1 As DataColumn()
        Dim parentRelation As DataRelation
        Dim VERGLEICH_ANZ As Integer = 0
        iBS_SetStatusText("Einlesen Projekte aktiv...")
        Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        dsKABPRO = New DataSet
        'GRUPPENZEILE
        dtGRU = New DataTable
        dtGRU.TableName = "GRU"
        dtGRU.Columns.Add("GNR", GetType(String))
        dtGRU.Columns.Add("BEZ", GetType(String))
        dsKABPRO.Tables.Add(dtGRU)
        'TEILNEHMERZEILE
        dtTL = New DataTable
        dtTL.TableName = "TL"
        dtTL.Columns.Add("GNR", GetType(String))
        dtTL.Columns.Add("TNR", GetType(String))
        dtTL.Columns.Add("BEZ", GetType(String))
        dsKABPRO.Tables.Add(dtTL)
        'Gruppenzeilen mit Auftraggebern als Eintrag im Zeilen-Gruppierungsfenster des Grids
        Dim KCMDA As OdbcCommand
        KCMDA = New OdbcCommand
        KCMDA.Parameters.Clear()
        KCMDA.Connection = cnnPGMKAIBS
        ' The group query applies neither the user filter nor the ranges, so groups can appear for
        ' names whose projects are later filtered out. Sorting by BAUHERR puts equal names next to
        ' each other, which the de-duplication below relies on.
        KCMDA.CommandText = "SELECT NUMMER,BAUHERR FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? ORDER BY BAUHERR"
        KCMDA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
        KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
        Try
            KCMDA.CommandType = CommandType.Text
            daKABPRO.SelectCommand = KCMDA
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            ' No project at all: notice, then exit. The command is disposed here because this path
            ' skips the later Dispose.
            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Kein Projekt gefunden!")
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
                KCMDA.Dispose()
                Exit Sub
            End If
            L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            HITS = dtKABPRO.Rows.Count
            VERGLEICH_ANZ = 0
            ' The first name is added before the loop; at i = 0 the comparison is equal, so the
            ' loop skips that row.
            Dim BAUHERR_VOR As String = iBSStr(dtKABPRO.Rows(0)("BAUHERR")).Trim
            If BAUHERR_VOR <> "" Then dtGRU.Rows.Add(New String() {BAUHERR_VOR, BAUHERR_VOR})
            For i = 0 To dtKABPRO.Rows.Count - 1
                UPB.PerformStep()
                ' A row only yields a group when its name differs from the previous row's. For
                ' example, names A, A, B yield groups A and B. A name reappearing after a
                ' different one would add a second GRU row with the same GNR and make the relation
                ' step fail.
                If BAUHERR_VOR = iBSStr(dtKABPRO.Rows(i)("BAUHERR")).Trim Then
                    GoTo UC1
                Else
                    ' The status text is only updated on rows that start a new name, so a multiple
                    ' of 100 is reported only when that row changes name.
                    VERGLEICH_ANZ = i Mod 100
                    If VERGLEICH_ANZ = 0 And i > 0 Then
                        iBS_SetStatusText("Einlesen der Bauherren ['" & i & "' von'" & HITS & "'] aktiv...")
                        Refresh()
                    End If
                End If
                KEY_PR = iBSStr(dtKABPRO.Rows(i)("BAUHERR")).Trim
                ' An empty name creates no group, but BAUHERR_VOR is still updated at UC so the
                ' next comparison uses it.
                If KEY_PR = "" Then
                    GoTo UC
                Else
                    dtGRU.Rows.Add(New String() {KEY_PR, KEY_PR})
                End If
UC:             BAUHERR_VOR = iBSStr(dtKABPRO.Rows(i)("BAUHERR")).Trim
UC1:        Next i
        Catch ex As Exception
            ' The Finally is empty, so the error path disposes the command itself before leaving.
            Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            KCMDA.Dispose()
            Exit Sub
        Finally
        End Try
        'Jetzt die eigemtlichen Projekte einsortieren
        KCMDA.Parameters.Clear()
        KCMDA.Connection = cnnPGMKAIBS
        If pr_nuka = True Then
            KCMDA.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER > ? AND (KALKULATOR = ? OR BAUFUEHRER = ?) ORDER BY NUMMER"
            KCMDA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            KCMDA.Parameters.Add("KALULATOR", OdbcType.Char).Value = AppVar.BENUTZER
            KCMDA.Parameters.Add("BAUFUEHRER", OdbcType.Char).Value = AppVar.BENUTZER
        Else
            Dim STAO1 As String = pr_sta1
            Dim STAU1 As String = pr_sta1
            If pr_sta1 = "" Then
                STAO1 = "0" : If pr_sta1 = "" Then STAU1 = "z"
            End If
            Dim STAO2 As String = pr_sta2
            Dim STAU2 As String = pr_sta2
            Dim STAO3 As String = pr_sta3
            Dim STAU3 As String = pr_sta3
            Dim STAO4 As String = pr_sta4
            Dim STAU4 As String = pr_sta4
            Dim STAO5 As String = pr_sta5
            Dim STAU5 As String = pr_sta5
            KCMDA.CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND ((NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?) OR (NUMMER >= ? AND NUMMER <= ?)) AND ((STATUS >= ?) AND (STATUS <= ?) OR (STATUS >= ?) AND (STATUS <= ?) OR (STATUS >= ?) AND (STATUS <= ?) OR (STATUS >= ?) AND (STATUS <= ?) OR (STATUS >= ?) AND (STATUS <= ?))  ORDER BY NUMMER"
            KCMDA.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA

            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von1
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis1
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von2
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis2
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von3
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis3
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von4
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis4
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_von5
            KCMDA.Parameters.Add("NUMMER", OdbcType.Char).Value = pr_bis5

            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAO1
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAU1
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAO2
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAU2
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAO3
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAU3
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAO4
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAU4
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAO5
            KCMDA.Parameters.Add("STATUS", OdbcType.Char).Value = STAU5
        End If
        Try
            KCMDA.CommandType = CommandType.Text
            daKABPRO.SelectCommand = KCMDA
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
            ' When no project passes the filter, the method returns before binding, so the group
            ' rows just read are not shown.
            If dtKABPRO.Rows.Count = 0 Then Exit Sub
            L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
            HITS = dtKABPRO.Rows.Count
            For i = 0 To dtKABPRO.Rows.Count - 1
                UPB.PerformStep()
                VERGLEICH_ANZ = i Mod 100
                If VERGLEICH_ANZ = 0 And i > 0 Then
                    iBS_SetStatusText("Einlesen der Projekte ['" & i & "' von'" & HITS & "'] aktiv...")
                    Refresh()
                End If
                ' The group key is the trimmed client name. Unlike the status view, there is no
                ' catch-all group, and no cost-centre prefix is added.
                KEY_PR = iBSStr(dtKABPRO.Rows(i)("BAUHERR")).Trim
                BEZ_PR = iBSStr(dtKABPRO.Rows(i)("NUMMER")).Trim
                RBEZ_PR = iBSStr(dtKABPRO.Rows(i)("KUBEZ1")).Trim
                RBEZ_PR = BEZ_PR & " " & RBEZ_PR
                If KEY_PR = "" Then
                    GoTo UC2
                Else
                    ' GNR holds the trimmed BAUHERR text, so it equals the GRU key built from the
                    ' same column by the first query.
                    dtTL.Rows.Add(New String() {KEY_PR, BEZ_PR, RBEZ_PR})
                End If
UC2:        Next i
        Catch ex As Exception
            Dim FEHLER As New Fehlermeldung(New System.Diagnostics.StackTrace(), ex, False, "")
            Exit Sub
        Finally
            KCMDA.Dispose()
        End Try
        ' The relation fails if a project's BAUHERR has no group row, e.g. when KABPRO changed
        ' between the two queries, or when duplicate group names slipped through; the notice then
        ' replaces the display.
        Try
            keysi1 = New DataColumn() {dsKABPRO.Tables("gru").Columns("GNR")}
            keysi = New DataColumn() {dsKABPRO.Tables("tl").Columns("GNR")}
            parentRelation = New DataRelation("GNR_TNR", keysi1, keysi)
            dsKABPRO.Relations.Add(parentRelation)
        Catch ex As Exception
            ASKText = ""
            PutItemID(ASKText, "T0", "Die Anzeige nach Auftraggebern ist nicht vollständig, da es Projekte gibt, deren Auftragnehmer nicht mehr existiert!")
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
            Exit Sub
        End Try
        ' Same ending as the status view: bind the set, swap STANZ in for PRANZ, restore the
        ' cursor and close the progress display.
        STANZ.DataSource = dsKABPRO
        STANZ.Show()
        PRANZ.Hide()
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
        L_PB_ANZ("AUS", 0)

    End Sub

End Class
