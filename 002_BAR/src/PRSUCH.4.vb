' Searches the company's projects in KABPRO for two kinds of gaps and lists them in the PRANZ
' grid: projects whose builder ident (BAUHERR1) has no address row in GLADRES, and projects whose
' STATUS code has no row in KASPST. The menu handlers start each search. Each search reads all
' projects, runs a per-row lookup that reports back only through the shared DollarStatus field (0
' found, -1 not found), and keeps the misses in a two-column table bound to the grid. L_START must
' run first: it sets the ODBC connection strings, opens both connections and clears StartMerker,
' which the searches and grid handlers check before doing anything. Results and counts are
' reported through the ASK dialog, which is built by writing keyed items into ASKText.
Imports System.Data.Odbc
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class PRSUCH
    Inherits CYLARIA.ENTW.iBS.iBSForm

#Region "Declaration"

#End Region
    Private Sub L_SUCHE_ID()

        ' StartMerker stays True until L_START clears it, so a search started while the form is
        ' still initialising does nothing.
        If StartMerker = True Then Exit Sub
        FehlerProtokoll = True '== immer FehlerProtokollieren
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The grid is unbound and hidden before the query so no earlier result stays visible; it
        ' gets a new DataSource only at the end of a search with hits.
        PRANZ.DataSource = Nothing
        PRANZ.Hide()
        ' The command is disposed in Finally on every path, including the early Exit Sub branches.
        Dim cmdInsert As New OdbcCommand
        Try
            cmdInsert.Parameters.Clear()
            cmdInsert.Connection = cnnPGMKAIBS
            ' All projects of PR_FIRMA are read in NUMMER order, which is also the order of the
            ' grid rows. NUMMER is passed as a Char parameter, so the database compares it against
            ' "0" as text.
            cmdInsert.CommandText = "SELECT NUMMER,KUBEZ1,BAUHERR,BAUHERR1 FROM KABPRO " &
                                    "WHERE FIRMA = ? AND " &
                                    "NUMMER >= ? " &
                                    "ORDER BY NUMMER"
            cmdInsert.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdInsert.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmdInsert.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdInsert
            ' A new DataTable on each call keeps rows from a previous search out of this result.
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' With no projects at all, ASKText is rebuilt from empty with only the message in T0
            ' and one OK button in B0. Exit Sub still runs Finally, which resets the cursor and
            ' the progress bar.
            If dtKABPRO.Rows.Count = 0 Then '== keine leuten oder Fehler ==> Ende 
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Projekte gefunden")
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
            Else '== Datensatz gefunden 
                ' The progress bar is switched on with the total row count so it can step while
                ' the rows are checked.
                L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
                HITS = dtKABPRO.Rows.Count '== Anzahl der gefundenen Zeilen gleich setzen
                Dim dtGrid As New DataTable()
                dtGrid.TableName = "IDTAB"
                dtGrid.Clear()
                dtGrid.Columns.Clear()                                                          '== Die Schemainfo der vorherigen Suche entfernen sonst Fehler im Grid
                ' NUMMER carries the project number for the grid; TEXT__ carries one combined
                ' description line per hit.
                dtGrid.Columns.Add("NUMMER", GetType(System.String))
                dtGrid.Columns.Add("TEXT__", GetType(System.String))
                ' L_I_FID is the remainder that decides when the progress bar steps, and L_TREFFER
                ' counts the projects actually listed.
                Dim L_I As Integer = 0
                Dim L_I_FID As Integer = 0
                Dim L_TREFFER As Integer = 0
                Dim L_IDENT As Integer = 0
                Dim Z_NUM As String = ""
                Dim Z_BEZ As String = ""
                Dim Z_BAU As String = ""
                ' The step interval grows with the result size. Under 50 rows L_I_FID is always 0,
                ' so the bar steps on every row after the first (30 rows give 29 steps). With 80
                ' rows it steps at rows 10 to 70, 7 times; with 750 rows Mod 100 steps at rows 100
                ' to 700, also 7 times.
                For L_I = 0 To dtKABPRO.Rows.Count - 1
                    If dtKABPRO.Rows.Count < 50 Then
                        L_I_FID = 0
                    ElseIf dtKABPRO.Rows.Count < 100 Then
                        L_I_FID = L_I Mod 10 '== Anzeige nach jeweils 10 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 500 Then
                        L_I_FID = L_I Mod 50 '== Anzeige nach jeweils 50 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 1000 Then
                        L_I_FID = L_I Mod 100 '== Anzeige nach jeweils 100 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 2000 Then
                        L_I_FID = L_I Mod 200 '== Anzeige nach jeweils 200 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 3000 Then
                        L_I_FID = L_I Mod 300 '== Anzeige nach jeweils 300 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 4000 Then
                        L_I_FID = L_I Mod 400 '== Anzeige nach jeweils 400 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 5000 Then
                        L_I_FID = L_I Mod 500 '== Anzeige nach jeweils 500 Datensätzen
                    Else
                        L_I_FID = L_I Mod 1000 '== Anzeige nach jeweils 1000 Datensätzen
                    End If
                    ' L_I > 0 keeps the first row from stepping, since every remainder is 0 there.
                    If L_I_FID = 0 And L_I > 0 Then
                        UPB.PerformStep()
                        iBS_SetStatusText("Einlesen der Projekte ['" & L_I & "' von'" & dtKABPRO.Rows.Count & "'] aktiv...")
                        Me.Refresh()
                    End If
                    ' An ident of 0 is treated as "no builder". The row is skipped without a
                    ' lookup, so it is never reported as a missing address.
                    L_IDENT = iBSInt(dtKABPRO.Rows(L_I)("BAUHERR1"))
                    If L_IDENT = 0 Then
                        DollarStatus = 0
                    Else
                        ' L_LESE_AD leaves DollarStatus at 0 when GLADRES has the ident, and also
                        ' when its query fails. It sets -1 only when no row comes back.
                        L_LESE_AD(L_IDENT)
                    End If
                    ' Only a -1 from the lookup gets past this line, so the grid lists just the
                    ' projects whose builder ident points to no address.
                    If DollarStatus = 0 Then Continue For '== Kein Adressdatensatz, also nächste Probe 
                    Z_NUM = iBSStr(dtKABPRO.Rows(L_I)("NUMMER")).Trim
                    Z_BEZ = iBSStr(dtKABPRO.Rows(L_I)("KUBEZ1")).Trim
                    Z_BAU = iBSStr(dtKABPRO.Rows(L_I)("BAUHERR")).Trim
                    ' For example, KUBEZ1 "Halle", BAUHERR1 12 and BAUHERR "Nord" give the text
                    ' "Halle Ident-Nr.:= 12 Bauherr: Nord".
                    dtGrid.Rows.Add(New Object() {Z_NUM, Z_BEZ & " Ident-Nr.:= " & L_IDENT & " Bauherr: " & Z_BAU})
                    L_TREFFER = L_TREFFER + 1
                Next
                ' Projects were read but none lacks an address. The message uses BI "I", and Exit
                ' Sub leaves the grid unbound and hidden.
                If L_TREFFER = 0 Then '== kein Datensatz
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine fehlenden Anschriften gefunden")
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
                ' The dialog with the hit count is shown before the grid gets its data, because
                ' ASK is called first.
                ASKText = ""
                PutItemID(ASKText, "T0", (L_TREFFER & " fehlende Anschriften [-->Bauherren] gefunden"))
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
                PRANZ.DataSource = dtGrid '== Daten zum Grid welches das DataSource-Objekt darstellt  
                iBS_SetStatusText("Fertig")
                Me.Refresh()
                PRANZ.Focus()
            End If
        Catch ex As Exception
            ' Any exception from the query or the grid build is handed to Fehlermeldung; the grid
            ' then stays unbound.
            Dim SF As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            cmdInsert.Dispose()
            Cursor.Current = System.Windows.Forms.Cursors.Arrow
            ' The progress bar is switched off on every path, even when the empty-result branch
            ' never switched it on.
            Call L_PB_ANZ("AUS", 0)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as L_SUCHE_ID, but each project is checked on its STATUS code against KASPST
    ''' instead of on its builder address.
    ''' </summary>
    Private Sub L_SUCHE_ST()

        If StartMerker = True Then Exit Sub
        FehlerProtokoll = True '== immer FehlerProtokollieren
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        PRANZ.DataSource = Nothing
        PRANZ.Hide()
        Dim cmdInsert As New OdbcCommand
        Try
            cmdInsert.Parameters.Clear()
            cmdInsert.Connection = cnnPGMKAIBS
            ' NUMMER > "0" is strict here, so a project numbered exactly "0" is left out, unlike
            ' the >= filter in the address search.
            cmdInsert.CommandText = "SELECT NUMMER,STATUS,KUBEZ1 FROM KABPRO " &
                                    "WHERE FIRMA = ? AND " &
                                    "NUMMER > ? " &
                                    "ORDER BY NUMMER"
            cmdInsert.Parameters.Add("FIRMA", OdbcType.Int).Value = PR_FIRMA
            cmdInsert.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            cmdInsert.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdInsert
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)

            ' No projects: same OK-only message with BI "F" as in the address search, and Finally
            ' still resets cursor and progress bar.
            If dtKABPRO.Rows.Count = 0 Then '== keine leuten oder Fehler ==> Ende 
                ASKText = ""
                PutItemID(ASKText, "T0", "Keine Projekte gefunden")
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
            Else '== Datensatz gefunden 
                L_PB_ANZ("EIN", dtKABPRO.Rows.Count)
                HITS = dtKABPRO.Rows.Count '== Anzahl der gefundenen Zeilen gleich setzen

                Dim dtGrid As New DataTable()
                dtGrid.TableName = "IDTAB"
                dtGrid.Clear()
                dtGrid.Columns.Clear()                                                          '== Die Schemainfo der vorherigen Suche entfernen sonst Fehler im Grid
                dtGrid.Columns.Add("NUMMER", GetType(System.String))
                dtGrid.Columns.Add("TEXT__", GetType(System.String))
                Dim L_I As Integer = 0
                Dim L_I_FID As Integer = 0
                Dim L_TREFFER As Integer = 0
                Dim L_Status As String = ""
                Dim Z_NUM As String = ""
                Dim Z_BEZ As String = ""
                Dim Z_STA As String = ""

                ' The progress stepping is identical to L_SUCHE_ID; for example, 2500 rows step
                ' every 300 rows.
                For L_I = 0 To dtKABPRO.Rows.Count - 1
                    If dtKABPRO.Rows.Count < 50 Then
                        L_I_FID = 0
                    ElseIf dtKABPRO.Rows.Count < 100 Then
                        L_I_FID = L_I Mod 10 '== Anzeige nach jeweils 10 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 500 Then
                        L_I_FID = L_I Mod 50 '== Anzeige nach jeweils 50 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 1000 Then
                        L_I_FID = L_I Mod 100 '== Anzeige nach jeweils 100 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 2000 Then
                        L_I_FID = L_I Mod 200 '== Anzeige nach jeweils 200 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 3000 Then
                        L_I_FID = L_I Mod 300 '== Anzeige nach jeweils 300 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 4000 Then
                        L_I_FID = L_I Mod 400 '== Anzeige nach jeweils 400 Datensätzen
                    ElseIf dtKABPRO.Rows.Count < 5000 Then
                        L_I_FID = L_I Mod 500 '== Anzeige nach jeweils 500 Datensätzen
                    Else
                        L_I_FID = L_I Mod 1000 '== Anzeige nach jeweils 1000 Datensätzen
                    End If
                    If L_I_FID = 0 And L_I > 0 Then
                        UPB.PerformStep()
                        iBS_SetStatusText("Einlesen der Projekte ['" & L_I & "' von'" & dtKABPRO.Rows.Count & "'] aktiv...")
                        Me.Refresh()
                    End If
                    ' A blank STATUS is skipped without a lookup, so it never counts as a missing
                    ' status entry.
                    L_Status = iBSStr(dtKABPRO.Rows(L_I)("STATUS")).Trim
                    If L_Status = "" Then
                        DollarStatus = 0
                    Else
                        ' L_LESE_ST sets DollarStatus to -1 only when KASPST has no row for this
                        ' code under ST_FIRMA.
                        L_LESE_ST(L_Status)
                    End If
                    If DollarStatus = 0 Then Continue For  '== Kein Status-Daten, also nächste Probe 
                    Z_NUM = iBSStr(dtKABPRO.Rows(L_I)("NUMMER")).Trim
                    Z_BEZ = iBSStr(dtKABPRO.Rows(L_I)("KUBEZ1")).Trim
                    Z_STA = iBSStr(dtKABPRO.Rows(L_I)("STATUS")).Trim
                    ' For example, KUBEZ1 "Halle" with STATUS "X1" and no KASPST row gives "Halle
                    ' Status:= X1".
                    dtGrid.Rows.Add(New Object() {Z_NUM, Z_BEZ & " Status:= " & L_Status})
                    L_TREFFER = L_TREFFER + 1
                Next
                ' All statuses were found, or all were blank: info message with BI "I", and the
                ' grid stays hidden.
                If L_TREFFER = 0 Then '== kein Datensatz
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine fehlenden Statusfelder gefunden")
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
                ' Hits are reported with BI "W" before the table is bound to PRANZ.
                ASKText = ""
                PutItemID(ASKText, "T0", (L_TREFFER & " fehlende Statusfelder gefunden"))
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
                PRANZ.DataSource = dtGrid '== Daten zum Grid welches das DataSource-Objekt darstellt  
                iBS_SetStatusText("Fertig")
                Me.Refresh()
                PRANZ.Focus()
            End If
        Catch ex As Exception
            Dim SF As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            cmdInsert.Dispose()
            Cursor.Current = System.Windows.Forms.Cursors.Arrow
            Call L_PB_ANZ("AUS", 0)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up one builder ident in GLADRES over cnnPGMDBIBS, whereas the project queries use
    ''' cnnPGMKAIBS. The result goes back only through DollarStatus: 0 when at least one row exists,
    ''' -1 when none. The rows found stay in dtGLADRES.
    ''' </summary>
    Private Sub L_LESE_AD(ByVal _ident As Integer)
        ' Resetting first keeps the previous row's -1 from carrying over. If the query throws, the
        ' value stays 0, which the caller reads as "address present".
        DollarStatus = 0
        'Das Dataset GLADRES eingrenzen auf die Daten ausgehend von der Eingabe 
        Dim cmdSelect As New OdbcCommand
        Try
            'Erstellen des Command-Objekts 
            cmdSelect.Parameters.Clear()
            cmdSelect.Connection = cnnPGMDBIBS
            cmdSelect.CommandText = "SELECT * FROM GLADRES " & "WHERE IDENT = ?"
            cmdSelect.Parameters.Add("IDENT", OdbcType.Int).Value = _ident
            cmdSelect.CommandType = CommandType.Text
            daGLADRES.SelectCommand = cmdSelect
            dtGLADRES = New DataTable
            daGLADRES.Fill(dtGLADRES)
            ' An empty result is the only case that yields -1 and so makes the caller list the
            ' project.
            If dtGLADRES.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            'Die Funktion im Modul "GLModule.VB" ermittelt automatisch den Funktionsnamen und die Parameter   
            Dim SF As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            If cmdSelect IsNot Nothing Then cmdSelect.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks one status code in KASPST for the company in ST_FIRMA, not PR_FIRMA. Like L_LESE_AD,
    ''' it answers only through DollarStatus (0 found or query failed, -1 no row) and leaves the
    ''' rows in dtKASPST.
    ''' </summary>
    Private Sub L_LESE_ST(ByVal _status As String)
        DollarStatus = 0
        'Das Dataset KASPST eingrenzen auf die Daten ausgehend von der Eingabe 
        Dim cmdSelect As New OdbcCommand
        Try
            'Erstellen des Command-Objekts 
            cmdSelect.Parameters.Clear()
            cmdSelect.Connection = cnnPGMKAIBS
            cmdSelect.CommandText = "SELECT * FROM KASPST WHERE FIRMA = ? AND STATUS = ?"
            cmdSelect.Parameters.Add("FIRMA", OdbcType.Int).Value = ST_FIRMA
            cmdSelect.Parameters.Add("STATUS", OdbcType.Char).Value = _status
            cmdSelect.CommandType = CommandType.Text
            daKASPST.SelectCommand = cmdSelect
            dtKASPST = New DataTable
            daKASPST.Fill(dtKASPST)
            ' Only an empty result sets -1, which is what makes L_SUCHE_ST list the project.
            If dtKASPST.Rows.Count = 0 Then
                DollarStatus = -1
                Exit Sub
            End If
        Catch ex As Exception
            'Die Funktion im Modul "GLModule.VB" ermittelt automatisch den Funktionsnamen und die Parameter   
            Dim SF As New Fehlermeldung(New StackTrace(), ex, False, "")
        Finally
            If cmdSelect IsNot Nothing Then cmdSelect.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Initialises the form in a fixed order: output settings, fonts, layout, input field,
    ''' connections, default lists, export default, then the KABPRO adapter and tooltips. It ends
    ''' with L_PR_LIST.
    ''' </summary>
    Public Sub L_START()

        KASOUT.START_INI()
        Call L_SCHRIST()
        Dim cmdInsert As OdbcCommand
        PALAB(Me)
        UPB.Width = 250
        SUEIN.Appearance.ForeColor = Color.Black '== Textfarbe auf schwarz 
        SUEIN.Appearance.BackColor = Color.Wheat '== Hintergrund auf Gelb
        ' SUEIN input is forced to lower case as the user types.
        SUEIN.CharacterCasing = CharacterCasing.Lower '= sorgt dafür, daß DB-Statments immer in Kleinschreibung 
        ' A connection failure only sets DollarStatus to -999; start-up continues with the
        ' remaining steps.
        Try '== DB-Connect   
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As System.Exception
            DollarStatus = -999
        End Try
        Call L_HOLE_VG()
        Call L_HOLE_ST()
        ' Excel becomes the export type when neither export option is checked, so exactly one
        ' default is always chosen.
        If tsm_EXART_EXCEL.Checked = False And tsm_EXART_PDF.Checked = False Then
            tsm_EXART_EXCEL.Checked = True
        End If
        ' Clearing StartMerker here enables the searches and the grid handlers, which return at
        ' once until this point.
        StartMerker = False
        cmdInsert = New OdbcCommand
        cmdInsert.Parameters.Clear()
        Try ' Lesen mit OdbcDataadapter und OdbcCommand
            cmdInsert.Connection = cnnPGMKAIBS
            ' The FIRMA = -1 query fills dtKABPRO through daKABPRO, giving the table the KABPRO
            ' column layout before any search. If it fails, Exit Sub also skips the tooltip setup
            ' and L_PR_LIST.
            cmdInsert.CommandText = "SELECT * FROM KABPRO " & "WHERE FIRMA = -1"
            cmdInsert.CommandType = CommandType.Text
            daKABPRO.SelectCommand = cmdInsert
            dtKABPRO = New DataTable
            daKABPRO.Fill(dtKABPRO)
        Catch ex As Exception
            Dim SF As New Fehlermeldung(New StackTrace(), ex, False, "")
            Exit Sub
        Finally
            cmdInsert.Dispose()
        End Try

        ' TOOLTIP_EIN is the overall switch: off, it unchecks the menu and disables tooltips. On,
        ' an unchecked tsm_TT can still disable them.
        UTOOLTIP.Enabled = TOOLTIP_EIN
        UTOOLTIP.InitialDelay = TT_DELAY
        If TOOLTIP_EIN = False Then
            tsm_TT.Checked = False
            UTOOLTIP.Enabled = False
        Else
            If tsm_TT.Checked = False Then UTOOLTIP.Enabled = False
        End If
        ' F2 stays visible only while PROZUF_NR is "????"; any other value hides it.
        If PROZUF_NR = "????" Then
        Else
            F2.Visible = False
        End If
        ' L_PR_LIST runs last, after the connections and the adapter are set up.
        L_PR_LIST() '== Dieser Layer hat ein Followactive, deshalb wird er hier nachgelesen 
    End Sub
    ''' <summary>
    ''' Bold wins when SCHRIST is "Bold" or the tsm_SCHRIST menu is checked. Regular is applied only
    ''' for SCHRIST "Regular". Any other value leaves the fonts unchanged.
    ''' </summary>
    Private Sub L_SCHRIST()
        '== Schriftart setzen 
        If SCHRIST = "Bold" Then
            ' Me.Controls holds only the form's direct child controls, so only those are given the
            ' new font here.
            For Each Control As Windows.Forms.Control In Me.Controls
                Control.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        ElseIf tsm_SCHRIST.Checked = True Then
            For Each Control As Windows.Forms.Control In Me.Controls
                Control.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)
            Next
        ElseIf SCHRIST = "Regular" Then '== ansonsten RMM-Konfig prüfen und entsprechend einstellen 
            For Each Control As Windows.Forms.Control In Me.Controls
                Control.Font = New Font("Microsoft Sans Serif", 8.0!, FontStyle.Regular)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Menu entry for the missing-address search; the StartMerker check inside L_SUCHE_ID applies.
    ''' </summary>
    Private Sub tsm_PRO_ID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PRO_ID.Click
        L_SUCHE_ID()
    End Sub

    ''' <summary>
    ''' Menu entry for the missing-status search.
    ''' </summary>
    Private Sub tsm_PRO_ST_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsm_PRO_ST.Click
        L_SUCHE_ST()
    End Sub


    ''' <summary>
    ''' The hint appears only when the click leaves the option checked; unchecking shows nothing.
    ''' </summary>
    Private Sub tsm_SW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsm_SW.Click
        If tsm_SW.Checked = True Then
            ASKText = ""
            PutItemID(ASKText, "T0", "Beim Export erfolgt die Ausgabe in Schwarz/Weiß")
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
        ' The options dropdown is reopened so the menu stays open after the toggle.
        tsm_OPTIONEN.ShowDropDown()
    End Sub

    ''' <summary>
    ''' Grid keys are ignored until start-up is done. Only Delete, Enter and Space have any effect;
    ''' the other listed keys do nothing.
    ''' </summary>
    Private Sub PRANZ_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles PRANZ.KeyDown

        If StartMerker = True Then Exit Sub
        Select Case e.KeyValue
            Case Keys.Up '38
            ' Delete is explicitly left unhandled so the grid's own handling applies.
            Case Keys.Delete '46
                e.Handled = False
            Case Keys.Down '40
            Case Keys.Right '39
            Case Keys.Left '37
            Case Keys.PageDown '34
            Case Keys.PageUp '33
            Case Keys.Home '36
            ' Enter picks a project only while PROZUF_NR is the literal "PROZUF_NR" or "????". For
            ' any other value, Exit Select skips both the pick and L_ENDE.
            Case Keys.Enter
                If PROZUF_NR = "PROZUF_NR" Then
                Else
                    If PROZUF_NR <> "????" Then Exit Select
                End If
                ' If reading the active row fails, for example when no row is active, the error is
                ' swallowed. PROZUF_NR keeps its value, and L_ENDE is still called.
                Try
                    PROZUF_NR = iBSStr(PRANZ.ActiveRow.Cells("NUMMER").Value).Trim
                Catch
                End Try
                Call L_ENDE()
            Case Keys.End
            Case Keys.Space
                ' Space toggles the MARK cell of the active row; a failure to read or write the
                ' cell is swallowed.
                Try
                    If PRANZ.ActiveRow.Cells("MARK").Value = True Then
                        PRANZ.ActiveRow.Cells("MARK").Value = False
                    Else
                        PRANZ.ActiveRow.Cells("MARK").Value = True
                    End If
                Catch
                End Try
                ' Leaving edit mode and marking the key handled keeps the space from also reaching
                ' the cell as typed input.
                PRANZ.PerformAction(UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                e.Handled = True

            Case Keys.Select
            Case Keys.Print
            Case Keys.Execute
            Case Keys.PrintScreen
            Case Keys.Insert
        End Select
    End Sub

    ''' <summary>
    ''' Records that the user has scrolled the grid by setting the shared ScrollenAktiv flag, once
    ''' start-up is finished.
    ''' </summary>
    Private Sub PRANZ_AfterRowRegionScroll(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowScrollRegionEventArgs) Handles PRANZ.AfterRowRegionScroll
        If StartMerker = True Then Exit Sub
        ScrollenAktiv = True
    End Sub
End Class
