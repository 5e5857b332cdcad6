' Recalculates the stored measurement rows (KABMED, MKZ 3) of one project, writes the results
' back, and sums the priced line amounts into Summe_16 or Summe_19 and, on request, into a
' Leistungsstand. The Load handler calls L_START, which opens both ODBC connections, reads user
' and project defaults through L_HOLE_VG, prepares the adapters and then runs L_NR. L_NR walks the
' selected KABPOS positions, passes each one to L_NR_OZ, then runs L_NR_23 and closes the form.
' L_NR_OZ picks a path for each row by its FORMEL value: generated terms go to L_RECHNEN_F91,
' which uses L_ME_AW to replace address references with stored values, while Formulas 22 and 23
' keep running state in the F22_* and D* fields. Findings collect in dtPROTO with AnzahlFehler as
' their count, and DollarStatus passes error codes between the methods.
Imports System.Data.Odbc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports GL
Imports CYLARIA.ENTW.iBS


Partial Friend Class KABNR310

    ''' <summary>
    ''' Caption text that L_START assigns to the form.
    ''' </summary>
    Private Me_Text As String = "Nachrechnung Mengenermittlung aktiv...[09.07.2021]"

    ' Klassen und Structures===============================================================================================
    ' =====================================================================================================================
    Dim AppVar As New AppVariable
    Dim AppFarbe As New AppFarben

    ''' <summary>
    ''' Used only by L_LESE_ME to read the GLME unit table. Both connections are opened in L_START
    ''' and closed in the FormClosed handler.
    ''' </summary>
    Dim cnnPGMDBIBS As New OdbcConnection
    ''' <summary>
    ''' Connection for every project table (KABPOS, KABMED, KABMEK, KABPRO, KABPRZ, KAVOR, KAUSER).
    ''' </summary>
    Dim cnnPGMKAIBS As New OdbcConnection
    Dim transPGM As OdbcTransaction

    ''' <summary>
    ''' Holds the user's defaults for the program key "KABME310", read by L_HOLE_VG.
    ''' </summary>
    Dim daKAVOR As New OdbcDataAdapter
    Dim dtKAVOR As New DataTable

    Dim daKASFIT As New OdbcDataAdapter
    Dim dtKASFIT As New DataTable

    ''' <summary>
    ''' Filled by L_LESE_ME with the GLME row for one unit. It is cleared before each fill, so row 0
    ''' always belongs to the current unit.
    ''' </summary>
    Dim daGLME As New OdbcDataAdapter
    Dim dtGLME As New DataTable

    ''' <summary>
    ''' dtKABPRO is filled in L_HOLE_VG and read again in L_ANZFE for the project name in the
    ''' protocol header.
    ''' </summary>
    Dim daKABPRO As New OdbcDataAdapter
    Dim dtKABPRO As New DataTable

    Dim daKABPRZ As New OdbcDataAdapter
    Dim dtKABPRZ As New DataTable

    ''' <summary>
    ''' dtKABPOS is the list of positions driving the main loop in L_NR. The command builder is
    ''' created in L_START from an empty FIRMA = -1 query.
    ''' </summary>
    Dim daKABPOS As New OdbcDataAdapter
    Dim dtKABPOS As New DataTable
    Dim cbKABPOS As OdbcCommandBuilder

    Dim daKABPON As New OdbcDataAdapter
    Dim dtKABPON As New DataTable

    ''' <summary>
    ''' Shared by L_NR_OZ, L_NR_23 and L_START, each of which replaces SelectCommand. L_START builds
    ''' the insert, update and delete commands once and assigns them to the adapter. Because every
    ''' later query is SELECT * on KABMED, daKABMED.Update in L_NR_OZ can write dtKABMED back with
    ''' those commands.
    ''' </summary>
    Dim daKABMED As New OdbcDataAdapter
    Dim dtKABMED As New DataTable
    Dim cbKABMED As OdbcCommandBuilder

    ''' <summary>
    ''' Replaced on every Blatt_Aktiv call. Row 0 then holds the sheet record that supplies AKTIV_KZ
    ''' and DATUM_ERF.
    ''' </summary>
    Dim daKABMEK As New OdbcDataAdapter
    Dim dtKABMEK As New DataTable
    Dim cbKABMEK As OdbcCommandBuilder
    ''' <summary>
    ''' Separate adapter and table for the single-address lookups in L_ME_AW. L_ME_AW runs while
    ''' L_NR_OZ is still looping over dtKABMED, so refilling dtKABMED there would replace the table
    ''' being walked.
    ''' </summary>
    Dim daKABMED1 As New OdbcDataAdapter
    Dim dtKABMED1 As New DataTable

    '-- Für Berechnungparameter -------------------------------------------------------------------------------------------------
    Dim HITS As Integer
    ''' <summary>
    ''' Set True in L_START and reset to False by the first Paint event.
    ''' </summary>
    Dim StartMerker As Boolean = True
    Dim X_POS As Integer = 100
    Dim Y_POS As Integer = 100

    Dim term As String = ""
    ''' <summary>
    ''' Decimal places for rounding every computed result. It starts at 3, becomes 2 when the
    ''' project's KABPRZ data sets NK2_RUND to "T", and is read per unit from GLME when nako_oz is
    ''' True. If a unit has no GLME row, the value from the previous position stays in force.
    ''' </summary>
    Dim nako As Integer = 3
    ''' <summary>
    ''' True when the project row has ME_RUND set. L_LESE_ME then looks up decimal places per
    ''' position unit.
    ''' </summary>
    Dim nako_oz As Boolean = False

    ''' <summary>
    ''' Protocol table with one TEXT column. L_NR rebuilds it before any row is added. Every
    ''' Rows.Add is paired with an increment of AnzahlFehler, and L_ANZFE is shown only when that
    ''' count is above zero.
    ''' </summary>
    Dim dtPROTO As New DataTable
    Dim drPROTO As DataRow = dtPROTO.NewRow
    Dim AnzahlFehler As Integer = 0
    ''' <summary>
    ''' Six slots for a Formula 91 chain: the start row plus up to five continuation rows linked
    ''' through ADRNAE.
    ''' </summary>
    Dim atab(5) As String
    Dim ttab(5) As String

    ''' <summary>
    ''' Recreated for each evaluation in L_RECHNEN_F91.
    ''' </summary>
    Private WithEvents rechner1 As rechnen

    ''' <summary>
    ''' F22_ME is 0 when no Formula 22 outline is open, 1 while one is being collected, and 999 once
    ''' it has closed on its start point. L_NR_OZ reads 999, takes F22_ER as the result and sets
    ''' F22_ME back to 0. F22_YE/F22_ZE hold the start point, F22_Y1/F22_Z1 the previous point,
    ''' F22_Y2/F22_Z2 the current point, and F22_ER the running area.
    ''' </summary>
    Dim F22_ME As Integer = 0
    Dim F22_DI As Decimal = 0
    Dim F22_YE As Decimal = 0
    Dim F22_ZE As Decimal = 0
    Dim F22_Y1 As Decimal = 0
    Dim F22_Z1 As Decimal = 0
    Dim F22_Y2 As Decimal = 0
    Dim F22_Z2 As Decimal = 0
    Dim F22_ER As Decimal = 0

    ''' <summary>
    ''' Formula 23 station chain. DM23 is 0 before the first station of a chain and 1 afterwards.
    ''' DSt1/DFl1/DFk1 hold the previous station, its summed values and its factor, and
    ''' DSt2/DFl2/DFk2 hold the current one. DF23 adds up the chain's results.
    ''' </summary>
    Dim DM23 As Integer = 0
    Dim DSt1 As Decimal = 0
    Dim DSt2 As Decimal = 0
    Dim DFl1 As Decimal = 0
    Dim DFl2 As Decimal = 0
    Dim DFk1 As Decimal = 0
    Dim DFk2 As Decimal = 0
    Dim DF23 As Decimal = 0

    ''' <summary>
    ''' When True, every evaluated term that contains a power ("^" or "**") is written to the
    ''' protocol. The value comes from tsm_POPRO in the user's KAVOR defaults. It is switched off
    ''' while the generated terms of Formulas 0, 30 and the L_REB path are evaluated.
    ''' </summary>
    Dim PoProt As Boolean = True
    ''' <summary>
    ''' Sum of the rounded ERG × price amounts, excluding H rows. It is collected only when
    ''' LeistungAus (show a dialog) or LeistungLeise (return the value in VerbindungsOffizier) is
    ''' set by L_START.
    ''' </summary>
    Dim Leistungsstand As Decimal = 0
    Dim LeistungAus As Boolean = False
    Dim LeistungLeise As Boolean = False
    ''' <summary>
    ''' Shown in the Leistungsstand dialog. AnzahlOZ includes skipped positions, and AnzahlAD
    ''' includes every loaded measurement row, also rows on inactive sheets.
    ''' </summary>
    Dim AnzahlOZ As Integer = 0
    Dim AnzahlAD As Integer = 0
    ''' <summary>
    ''' Last value looked up by L_ME_AW. The Formula 23 branch reads it after each address lookup.
    ''' </summary>
    Dim F23Erg As Decimal = 0

    ''' <summary>
    ''' Sheet capture date as yyyyMMdd, set by Blatt_Aktiv for every row. It decides whether a row's
    ''' amount goes to Summe_16 or Summe_19.
    ''' </summary>
    Dim Datum_1619 As String = ""

    ' =====================================================================================================================
    ' =====================================================================================================================
    ' =====================================================================================================================

    Private Sub L_NR()                                  ' Hauptzugriff

        ' Main run. It clears both totals, selects the positions, recalculates each one through
        ' L_NR_OZ, runs the Formula 23 pass, shows the protocol and any Leistungsstand, then
        ' closes the form. The totals are zeroed here so that each run sums from scratch.
        BAR_Global.Summe_16 = 0
        BAR_Global.Summe_19 = 0

        dtPROTO = New DataTable("PROTO")
        dtPROTO.Columns.Add("TEXT", GetType(String))

        ' With both bounds empty, all positions are read. With both set, only the given OZ range
        ' is read. With exactly one set, neither branch runs and dtKABPOS keeps whatever L_START's
        ' FIRMA = -1 query returned.
        If BAR_Global.Position_Von = "" And BAR_Global.Position_Bis = "" Then

            Dim LC_cmd As OdbcCommand = New OdbcCommand
            LC_cmd.Parameters.Clear()
            Try
                With LC_cmd
                    .Connection = cnnPGMKAIBS
                    ' Reads the rows whose OZ sorts above the fixed literal and whose KZ_STUFE is
                    ' false, ordered by OZ.
                    .CommandText = "SELECT * FROM KABPOS " & _
                            "WHERE FIRMA = ? AND PROJEKT = ? AND OZ > ? AND KZ_STUFE = ? " & _
                            "ORDER BY OZ"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = "   :   :   :   :   :        :999"
                    GL.DBZugriff.MacheCmdParameterBool(LC_cmd, "KZ_STUFE", False)
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = LC_cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                HITS = dtKABPOS.Rows.Count
                Call L_PB_ANZ("EIN", HITS)

            Catch ex As Exception
                ' On a read error, the exception is wrapped in a GL.Fehlermeldung and L_NR
                ' returns. No position is recalculated and the form stays open.
                Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                If Not LC_cmd Is Nothing Then
                    LC_cmd.Dispose()
                End If
            End Try

        ElseIf BAR_Global.Position_Von <> "" And BAR_Global.Position_Bis <> "" Then    'Nachrechung Positionsweise....................

            Dim LC_cmd As OdbcCommand = New OdbcCommand
            LC_cmd.Parameters.Clear()
            Try
                With LC_cmd
                    .Connection = cnnPGMKAIBS
                    ' The range includes both ends and has no KZ_STUFE filter or ORDER BY. Both
                    ' parameters are named OZ, but ODBC binds "?" by position, so Position_Von
                    ' fills the first placeholder and Position_Bis the second.
                    .CommandText = "SELECT * FROM KABPOS " & _
                            "WHERE FIRMA = ? AND PROJEKT = ? AND OZ >= ?  AND OZ <= ?"
                    .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                    .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                    .Parameters.Add("OZ", OdbcType.Char).Value = BAR_Global.Position_Von
                    .Parameters.Add("OZ", OdbcType.Char).Value = BAR_Global.Position_Bis
                    .CommandType = CommandType.Text
                End With

                daKABPOS.SelectCommand = LC_cmd
                dtKABPOS = New DataTable
                daKABPOS.Fill(dtKABPOS)

                HITS = dtKABPOS.Rows.Count
                Call L_PB_ANZ("EIN", HITS)

            Catch ex As Exception
                Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit Sub
            Finally
                If Not LC_cmd Is Nothing Then
                    LC_cmd.Dispose()
                End If
            End Try

        End If

        Cursor.Current = Cursors.WaitCursor

        ' Sizes the progress bar to the number of steps the loop below will make.
        Call L_PB_ANZ("EIN", dtKABPOS.Rows.Count)

        AnzahlOZ = dtKABPOS.Rows.Count
        Dim I_Mod As Integer = 0

        Try
            For X = 0 To dtKABPOS.Rows.Count - 1

                ' The step interval grows with the row count and matches the scaling in L_PB_ANZ.
                ' Example: 250 rows step every 50th row, at X = 50, 100, 150 and 200, which is
                ' four steps, and L_PB_ANZ sets the maximum to 250/50 − 1 = 4. Under 50 rows,
                ' I_Mod is always 0, so every row after the first steps.
                If dtKABPOS.Rows.Count < 50 Then                                                                   '< 50 aufl
                    I_Mod = 0
                ElseIf dtKABPOS.Rows.Count < 100 Then                                                              '< 100 aufl
                    I_Mod = X Mod 10
                ElseIf dtKABPOS.Rows.Count < 500 Then                                                              '< 500 aufl
                    I_Mod = X Mod 50
                ElseIf dtKABPOS.Rows.Count < 1000 Then                                                              '< 1000 aufl
                    I_Mod = X Mod 100
                ElseIf dtKABPOS.Rows.Count < 2000 Then                                                              '< 2000 aufl
                    I_Mod = X Mod 200
                ElseIf dtKABPOS.Rows.Count < 3000 Then                                                              '< 3000 aufl
                    I_Mod = X Mod 300
                ElseIf dtKABPOS.Rows.Count < 4000 Then                                                              '< 4000 aufl
                    I_Mod = X Mod 400
                ElseIf dtKABPOS.Rows.Count < 5000 Then                                                              '< 5000 aufl
                    I_Mod = X Mod 500
                Else
                    I_Mod = X Mod 1000
                End If

                ' X > 0 keeps the first row from stepping. Refresh and DoEvents let the status
                ' text and bar repaint during the long loop.
                If I_Mod = 0 And X > 0 Then

                    UPB.PerformStep()

                    Me.iBS_SetStatusText("Einlesen der Positionen ['" & X & "' von'" & dtKABPOS.Rows.Count & "'] aktiv...")
                    Me.Refresh()
                    Application.DoEvents()

                End If

                ' Runs for every position, including ones skipped below. G_DROZ is passed here and
                ' is the position label used in every protocol message and in the abort text.
                Call KAS113.KAS113_LSHIFT(dtKABPOS.Rows(X)("OZ"), G_OZST5, G_OZST4, G_OZST3, G_OZST2, G_OZST1, G_OZPOS, G_OZIND, _
                                        G_ST5, G_ST4, G_ST3, G_ST2, G_ST1, G_POS, G_IND, G_DROZ)
                ' Positions marked "T" in KZ_MAS_AUS are left as they are.
                If iBSStr(dtKABPOS.Rows(X)("KZ_MAS_AUS")).Trim = "T" Then
                    Continue For
                End If

                ' Passes the position's OZ, unit (DIM), unit price (EP_FAK) and surcharge
                ' percentage. L_NR_OZ combines price and percentage itself.
                Call L_NR_OZ(dtKABPOS.Rows(X)("OZ"), iBSStr(dtKABPOS.Rows(X)("DIM")).Trim, iBSDec(dtKABPOS.Rows(X)("EP_FAK")), iBSDec(dtKABPOS.Rows(X)("PROZENT")))
            Next

        Catch ex As Exception
            ' Any exception that escapes L_NR_OZ stops the remaining positions. The message names
            ' the position being processed, and L_NR_23 and the closing steps still run
            ' afterwards.
            ASKText = ""
            PutItemID(ASKText, "T0", "Nicht definierter Programmabbruch bei Position '" & G_DROZ & "'")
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
            Call ASK()
        End Try

        ' Runs once, after all positions, over the project's Formula 23 rows.
        Call L_NR_23()

        Call Me.iBS_SetStatusText("")
        Me.Refresh()

        Cursor.Current = Cursors.Arrow

        Call L_PB_ANZ("AUS", 0)

        If AnzahlFehler > 0 Then
            Call L_ANZFE()                                                      ' Anzeige der Fehler-Tabelle
        End If

        If LeistungAus = True Then                                    'Anzeige Leistungsstand------------------

            ASKText = ""
            ' Leistungsstand is the sum of amounts already rounded per row, so it can differ by
            ' cents from rounding the total.
            PutItemID(ASKText, "T0", "Leistungsstand = '" & Leistungsstand.ToString("###,###,##0.00") & " €'.")
            PutItemID(ASKText, "T1", "")
            PutItemID(ASKText, "T2", "Anzahl Positionen | Adressen = " & AnzahlOZ & " | " & AnzahlAD)
            PutItemID(ASKText, "T3", "")
            PutItemID(ASKText, "T4", "Hinweis: Im Leistungsstand sind die prozentualen Nachlässe der Positionen berücksichtigt,")
            PutItemID(ASKText, "T5", "aber keine eventuell vorhandenen prozentualen Nachlässe der Stufen!")
            PutItemID(ASKText, "B0", "OK")
            PutItemID(ASKText, "B1", "")
            PutItemID(ASKText, "B2", "")
            PutItemID(ASKText, "B3", "")
            PutItemID(ASKText, "B4", "")
            PutItemID(ASKText, "B5", "")
            PutItemID(ASKText, "BI", "I")
            DollarStatus = 0
            Call ASK()

        End If

        If LeistungLeise = True Then
            ' The silent mode returns the formatted total to the caller through the shared
            ' VerbindungsOffizier string.
            VerbindungsOffizier = Leistungsstand.ToString("###,###,##0.00")
        End If

        ' Closing triggers KABNR310_FormClosed, which closes both connections.
        Me.Close()          ' Rückkehr zum ERP-Center

    End Sub
    ''' <summary>
    ''' Loads every Formula 23 row of the project (MKZ 3) ordered by sheet, OZ and address, and
    ''' walks them in groups of equal OZ and sheet. Within a group, it remembers the first non-H
    ''' address since the last "=" row. When an H row follows, it writes KZ = "H" straight to the
    ''' database for all Formula 23 rows from that address up to the previous row's address.
    ''' Example: A1 (plain), A2 (plain), A3 (H) marks A1..A2 as H, and the next range starts after
    ''' A3.
    ''' </summary>
    Private Sub L_NR_23()

        Dim LC_cmd23 As OdbcCommand = New OdbcCommand
        LC_cmd23.Parameters.Clear()
        Try
            With LC_cmd23
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED " & _
                        "WHERE FIRMA = ? AND PROJEKT = ? AND FORMEL = ? AND MKZ = ? " & _
                        "ORDER BY BLATT ASC, OZ ASC, ADRESSE ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .Parameters.Add("FORMEL", OdbcType.Int).Value = 23
                .Parameters.Add("MKZ", OdbcType.Int).Value = 3
                .CommandType = CommandType.Text
            End With

            daKABMED.SelectCommand = LC_cmd23
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            ' An empty result ends the pass here, before Rows(0) is read.
            If dtKABMED.Rows.Count = 0 Then                                      'keine Datensätze Formel 23 MKZ 3
                Exit Sub
            End If

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not LC_cmd23 Is Nothing Then
                LC_cmd23.Dispose()
            End If
        End Try

        Cursor.Current = Cursors.WaitCursor

        Call L_PB_ANZ("EIN", dtKABMED.Rows.Count)

        Call Me.iBS_SetStatusText("Prüfung Formel '23' aktiv...")
        Me.Refresh()

        Dim AnfangAdresse As String = ""
        Dim EndeAdresse As String = ""
        ' The first row's OZ and sheet start the first group. OZ is compared untrimmed and BLATT
        ' trimmed.
        Dim AnfangOZ As String = iBSStr(dtKABMED.Rows(0)("OZ"))
        Dim AnfangBlatt As String = iBSStr(dtKABMED.Rows(0)("BLATT")).Trim

        ' One progress step per row.
        For x = 0 To dtKABMED.Rows.Count - 1
            UPB.PerformStep()

            If AnfangOZ = iBSStr(dtKABMED.Rows(x)("OZ")) And AnfangBlatt = iBSStr(dtKABMED.Rows(x)("BLATT")).Trim Then
                If iBSStr(dtKABMED.Rows(x)("KZ")).Trim = "H" Then
                    ' An H row only closes a range when a start and an end address have both been
                    ' seen. The start is then cleared, so the next non-H row opens a new range.
                    If AnfangAdresse <> "" And EndeAdresse <> "" Then
                        LC_cmd23.Parameters.Clear()
                        LC_cmd23.Connection = cnnPGMKAIBS
                        ' The UPDATE is limited to the current OZ and sheet. The address range
                        ' therefore applies only to the Formula 23 rows of this group that fall
                        ' between the two addresses.
                        LC_cmd23.CommandText = "UPDATE KABMED SET KZ = ? " & _
                        "WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE >= ? AND ADRESSE <= ? AND FORMEL = ? AND OZ = ? AND BLATT = ?"
                        LC_cmd23.Parameters.Add("KZ", OdbcType.Char).Value = "H"
                        LC_cmd23.Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                        LC_cmd23.Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                        LC_cmd23.Parameters.Add("ADRESSE", OdbcType.Char).Value = AnfangAdresse
                        LC_cmd23.Parameters.Add("ADRESSE", OdbcType.Char).Value = EndeAdresse
                        LC_cmd23.Parameters.Add("FORMEL", OdbcType.Int).Value = 23
                        LC_cmd23.Parameters.Add("OZ", OdbcType.Char).Value = AnfangOZ
                        LC_cmd23.Parameters.Add("BLATT", OdbcType.Char).Value = AnfangBlatt
                        LC_cmd23.CommandType = CommandType.Text
                        LC_cmd23.ExecuteNonQuery()
                        AnfangAdresse = ""
                    End If
                Else
                    ' Only the first non-H row after a reset fixes the range start.
                    If AnfangAdresse = "" Then
                        AnfangAdresse = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim
                    End If
                End If
                ' Set after the H check, so an H row's own address becomes the end only of a later
                ' range and is not part of the update it triggers.
                EndeAdresse = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim
                If iBSStr(dtKABMED.Rows(x)("RZ1")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ2")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ3")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ4")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ5")).Trim = "=" Then
                    Try
                        AnfangAdresse = iBSStr(dtKABMED.Rows(x + 1)("ADRESSE")).Trim
                    Catch ex As Exception
                        AnfangAdresse = ""
                    End Try
                    EndeAdresse = ""
                End If
            Else
                ' A new OZ or sheet starts a new group with this row's address as the range start.
                ' This row's own KZ and RZ values are not examined.
                AnfangBlatt = iBSStr(dtKABMED.Rows(x)("BLATT")).Trim
                AnfangOZ = dtKABMED.Rows(x)("OZ")
                AnfangAdresse = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim
                EndeAdresse = ""
            End If
        Next

    End Sub

    ''' <summary>
    ''' Recalculates all MKZ 3 measurement rows of one position, sheet by sheet in address order,
    ''' and writes each row's ERG and ZSU back with daKABMED.Update. The Formula 23 chain (DM23)
    ''' starts afresh for every position. The priced amount of each processed row is added to
    ''' Summe_16 or Summe_19 and, if requested, to Leistungsstand. Rows on inactive sheets, comment
    ''' rows and rows that do not close a term are skipped without being written.
    ''' </summary>
    Sub L_NR_OZ(ByRef _oz As String, ByRef _me As String, ByVal _ep As Decimal, ByVal _pr As Decimal)

        Dim Formel As Integer
        Dim Fak As Decimal
        Dim Erg As Decimal = 0
        Dim ErgJe As Decimal = 0
        Dim ErgJeSumme_Z As Decimal = 0
        Dim ErgJeSumme_P As Decimal = 0
        Dim Kz As String = ""
        Dim OK As Boolean = True
        Dim ART As Integer = 0

        Dim MeI_D As Decimal = 0
        Dim MeI_E As Decimal = 0
        Dim MeI_F As Decimal = 0
        Dim MeI_G As Decimal = 0
        Dim MeI_U As Decimal = 0

        Dim MeA_D As String = ""
        Dim MeA_E As String = ""
        Dim MeA_F As String = ""
        Dim MeA_G As String = ""
        Dim MeA_U As String = ""

        Dim WeA_D As String = ""
        Dim WeA_E As String = ""
        Dim WeA_F As String = ""
        Dim WeA_G As String = ""
        Dim WeA_U As String = ""

        Dim RA_D As String = ""
        Dim RA_E As String = ""
        Dim RA_F As String = ""
        Dim RA_G As String = ""
        Dim RA_U As String = ""

        Dim Fak_Mem As Decimal = 0

        Dim Ansatz_21 As String = ""
        Dim RZ1 As String = ""

        ' Kopfdaten besorgen und prüfen --------------------------------------------------------------------------
        DM23 = 0
        ' Applies the position's percentage to the price, rounded to cents. Example: 12.35 with −3
        ' gives 12.35 − 0.3705 = 11.9795, which becomes 11.98. _ep is ByVal, so the caller's value
        ' is unchanged.
        _ep = Math.Round(_ep + (_ep * _pr / 100), 2, MidpointRounding.AwayFromZero)

        Dim LC_cmd As OdbcCommand = New OdbcCommand
        LC_cmd.Parameters.Clear()
        Try
            With LC_cmd
                .Connection = cnnPGMKAIBS
                ' Ordering by sheet and address keeps continuation rows directly after their start
                ' row and keeps each sheet's rows together, which the subtotal reset and the
                ' Formula 91 lookahead rely on.
                .CommandText = "SELECT * FROM KABMED " & _
                        "WHERE FIRMA = ? AND PROJEKT = ? AND OZ = ? AND MKZ = ? " & _
                        "ORDER BY BLATT ASC, ADRESSE ASC"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .Parameters.Add("OZ", OdbcType.Char).Value = _oz
                .Parameters.Add("MKZ", OdbcType.Int).Value = 3
                .CommandType = CommandType.Text
            End With

            daKABMED.SelectCommand = LC_cmd
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

            If dtKABMED.Rows.Count = 0 Then                                      'keine Datensätze vorhanden
                Exit Sub
            End If

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not LC_cmd Is Nothing Then
                LC_cmd.Dispose()
            End If
        End Try

        ' Counted before any sheet or comment filtering.
        AnzahlAD += dtKABMED.Rows.Count

        ' May change nako before any row of this position is rounded.
        Call L_LESE_ME(_me)

        ' These working values then carry over from row to row. Fak, for example, keeps the last
        ' value read for rows whose ADRVOR is filled.
        Formel = 0
        Fak = 0
        Erg = 0
        ErgJeSumme_Z = 0
        ErgJeSumme_P = 0
        Kz = ""
        OK = True
        ART = 0
        MeI_D = 0
        MeI_E = 0
        MeI_F = 0
        MeI_G = 0
        MeI_U = 0
        MeA_D = ""
        MeA_E = ""
        MeA_F = ""
        MeA_G = ""
        MeA_U = ""
        WeA_D = ""
        WeA_E = ""
        WeA_F = ""
        WeA_G = ""
        WeA_U = ""
        RA_D = ""
        RA_E = ""
        RA_F = ""
        RA_G = ""
        RA_U = ""
        Fak_Mem = 0
        Ansatz_21 = ""
        ' AktivesBlatt detects a sheet change, so subtotals never run across sheets. TMP_Ansatz
        ' collects a Formula 0/30 term across continuation rows until one of them contains "=".
        Dim AktivesBlatt As String = ""
        Dim TMP_Ansatz As String = ""

        For x = 0 To dtKABMED.Rows.Count - 1

            ' Blatt_Aktiv queries KABMEK once per row and also sets Datum_1619 for the amount
            ' split further down. Rows on a sheet without a KABMEK record, or with AKTIV_KZ off,
            ' get no new ERG and add to no total.
            If Not Blatt_Aktiv(iBSStr(dtKABMED.Rows(x)("BLATT")).Trim) Then Continue For

            If AktivesBlatt = "" Then
                AktivesBlatt = iBSStr(dtKABMED.Rows(x)("BLATT")).Trim
            Else
                ' A new sheet starts both running subtotals at zero.
                If AktivesBlatt <> iBSStr(dtKABMED.Rows(x)("BLATT")).Trim Then
                    ErgJeSumme_Z = 0
                    AktivesBlatt = iBSStr(dtKABMED.Rows(x)("BLATT")).Trim
                    ErgJeSumme_P = 0
                End If
            End If

            Kz = iBSStr(dtKABMED.Rows(x)("KZ")).Trim
            Formel = iBSInt(dtKABMED.Rows(x)("FORMEL"))
            OK = True

            ' Formula 0 and 30 rows each add five operand/operator pairs to the term. An operand
            ' is its ADRn address if one is given, otherwise WERTn with three decimals. Example:
            ' WERT1 2.5, RZ1 "*", WERT2 4, RZ2 "=" gives "2,500*4,000=". ToString follows the
            ' current culture, so the comparisons with "0,000" below match only where the decimal
            ' separator is a comma.
            If Formel = 0 Or Formel = 30 Then
                MeA_D = iBSStr(dtKABMED.Rows(x)("ADR1")).Trim
                MeA_E = iBSStr(dtKABMED.Rows(x)("ADR2")).Trim
                MeA_F = iBSStr(dtKABMED.Rows(x)("ADR3")).Trim
                MeA_G = iBSStr(dtKABMED.Rows(x)("ADR4")).Trim
                MeA_U = iBSStr(dtKABMED.Rows(x)("ADR5")).Trim

                WeA_D = iBSDec(dtKABMED.Rows(x)("WERT1")).ToString("####0.000")
                WeA_E = iBSDec(dtKABMED.Rows(x)("WERT2")).ToString("####0.000")
                WeA_F = iBSDec(dtKABMED.Rows(x)("WERT3")).ToString("####0.000")
                WeA_G = iBSDec(dtKABMED.Rows(x)("WERT4")).ToString("####0.000")
                WeA_U = iBSDec(dtKABMED.Rows(x)("WERT5")).ToString("####0.000")

                RA_D = iBSStr(dtKABMED.Rows(x)("RZ1")).Trim
                RA_E = iBSStr(dtKABMED.Rows(x)("RZ2")).Trim
                RA_F = iBSStr(dtKABMED.Rows(x)("RZ3")).Trim
                RA_G = iBSStr(dtKABMED.Rows(x)("RZ4")).Trim
                RA_U = iBSStr(dtKABMED.Rows(x)("RZ5")).Trim

                If MeA_D <> "" Then
                    WeA_D = MeA_D
                End If
                If MeA_E <> "" Then
                    WeA_E = MeA_E
                End If
                If MeA_F <> "" Then
                    WeA_F = MeA_F
                End If
                If MeA_G <> "" Then
                    WeA_G = MeA_G
                End If
                If MeA_U <> "" Then
                    WeA_U = MeA_U
                End If

                ' A zero value drops out of the term instead of appearing as 0.
                If WeA_D = "0,000" Then WeA_D = ""
                If WeA_E = "0,000" Then WeA_E = ""
                If WeA_F = "0,000" Then WeA_F = ""
                If WeA_G = "0,000" Then WeA_G = ""
                If WeA_U = "0,000" Then WeA_U = ""

                ' A lone "-" followed by "=" negates the first value. Example: WERT1 3, RZ1 "-",
                ' RZ2 "=" and no second value turns WERT1 into "-3,000" and clears RZ1. The next
                ' check then gives "-3,000=".
                If RA_D = "-" And RA_E = "=" And WeA_E = "" Then
                    WeA_D = (iBSDec(WeA_D) * -1).ToString("####0.000")
                    RA_D = ""
                End If

                ' A single value with no operator is closed with "=". The change is also made in
                ' the row's RZ1, so Update writes it back.
                If WeA_D <> "" And WeA_E = "" And RA_D = "" Then
                    RA_D = "="
                    dtKABMED.Rows(x)("RZ1") = "="
                End If

                TMP_Ansatz = TMP_Ansatz & WeA_D & RA_D & WeA_E & RA_E & WeA_F & RA_F & WeA_G & RA_G & WeA_U & RA_U

                ' Once the term holds "=", Formula 30 drops its last character and takes the square root.
                ' Example: "9,000+16,000=" becomes "(9,000+16,000)^0.5", which is 5. If the term
                ' is empty, the catch leaves it empty.
                If Formel = 30 And TMP_Ansatz.IndexOf("=") >= 0 Then
                    Try
                        TMP_Ansatz = TMP_Ansatz.Substring(0, TMP_Ansatz.Length - 1)
                    Catch ex As Exception
                    End Try
                    TMP_Ansatz = "(" & TMP_Ansatz & ")^0.5"
                End If


                ' Only a row that closes the term is evaluated. Otherwise OK becomes False, the
                ' row is skipped below, and the term keeps growing into the next row.
                If iBSStr(dtKABMED.Rows(x)("RZ1")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ2")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ3")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ4")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ5")).Trim = "=" Then
                    OK = True
                Else
                    OK = False
                End If
            Else
                ' Any other formula drops a term that is still open.
                TMP_Ansatz = ""
            End If

            ' Formulas 21, 25, 50, 52, 54 and 56 are not recalculated. Their stored ERG stays as
            ' it is, and the checks below only feed two of them into the running subtotals.
            If Formel = 21 Then                                             '--- Eigene Formel 21 im Rechenkern gesammelte Rundung
                OK = False
            End If

            ' A closing Formula 25 row that is not H adds its stored ERG to the Z subtotal.
            If Formel = 25 Then
                If iBSStr(dtKABMED.Rows(x)("RZ1")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ2")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ3")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ4")).Trim = "=" Or _
                   iBSStr(dtKABMED.Rows(x)("RZ5")).Trim = "=" Then
                    If Kz <> "H" Then
                        ErgJeSumme_Z = ErgJeSumme_Z + iBSDec(dtKABMED.Rows(x)("ERG"))
                    End If
                End If
                OK = False
            End If

            If Formel = 50 Then                                             '--- Eigene Formel 50
                OK = False
            End If

            If Formel = 52 Then                                             '--- Eigene Formel 52
                OK = False
                ' A Formula 52 row adds its stored ERG to the P subtotal.
                ErgJeSumme_P = ErgJeSumme_P + iBSDec(dtKABMED.Rows(x)("ERG"))
            End If

            If Formel = 54 Then
                OK = False
            End If

            If Formel = 56 Then
                OK = False
            End If

            ' The subtotal steps above run before this check, so a commented Formula 52 row still
            ' adds its stored ERG.
            If Kz = "*" Then Continue For                                   '--- Zeile ist als Kommentar gekennzeichnet
            If OK = False Then Continue For                                 '--- weiterschalten da Kk-Datensatz


            Formel = iBSInt(dtKABMED.Rows(x)("FORMEL"))
            ' ErgJe is the stored result. It becomes the row's result whenever OK ends up False at
            ' the Rechn label.
            ErgJe = iBSDec(dtKABMED.Rows(x)("ERG"))

            ' The factor is read only when ADRVOR is empty. A "-" in VZ negates it, and a zero
            ' factor with "-" becomes −1.
            If iBSStr(dtKABMED.Rows(x)("ADRVOR")).Trim = "" Then
                Fak = iBSDec(dtKABMED.Rows(x)("FAKTOR"))
                If iBSStr(dtKABMED.Rows(x)("VZ")).Trim = "-" Then
                    If Fak = 0 Then Fak = 1
                    Fak = Fak * -1
                End If
            End If

            ' Formula 91 joins the TERM texts of the start row and of up to five following rows
            ' while ADRNAE stays filled, then evaluates the joined term. Each extra row advances
            ' x, the For loop's own counter, so those rows are not visited again. ERG, ZSU and the
            ' totals are written to the last row of the chain, and ErgJe becomes that row's stored
            ' ERG.
            If Formel = 91 Then            ' mehrere me aufsummieren

                atab(0) = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim      ' Ansatz generieren
                atab(1) = ""
                atab(2) = ""
                atab(3) = ""
                atab(4) = ""
                atab(5) = ""

                ttab(0) = iBSStr(dtKABMED.Rows(x)("TERM")).Trim         ' Term generieren
                ttab(1) = ""
                ttab(2) = ""
                ttab(3) = ""
                ttab(4) = ""
                ttab(5) = ""
                ' Decimal points become commas, so numbers in TERM match the comma form used
                ' elsewhere in the terms.
                If ttab(0).IndexOf(".") >= 0 Then       ' Punkt in Komma umbauen
                    Try
                        ttab(0) = ttab(0).Replace(".", ",")
                    Catch ex As Exception
                    End Try
                End If

                Try
                    If iBSStr(dtKABMED.Rows(x)("ADRNAE")).Trim <> "" Then
                        x = x + 1
                        atab(1) = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim      ' Ansatz generieren
                        ttab(1) = iBSStr(dtKABMED.Rows(x)("TERM")).Trim         ' Term generieren
                        If ttab(1).IndexOf(".") >= 0 Then       ' Punkt in Komma umbauen
                            Try
                                ttab(1) = ttab(1).Replace(".", ",")
                            Catch ex As Exception
                            End Try
                        End If
                        ErgJe = iBSDec(dtKABMED.Rows(x)("ERG"))
                    End If
                    If iBSStr(dtKABMED.Rows(x)("ADRNAE")).Trim <> "" Then
                        x = x + 1
                        atab(2) = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim      ' Ansatz generieren
                        ttab(2) = iBSStr(dtKABMED.Rows(x)("TERM")).Trim         ' Term generieren
                        If ttab(2).IndexOf(".") >= 0 Then       ' Punkt in Komma umbauen
                            Try
                                ttab(2) = ttab(2).Replace(".", ",")
                            Catch ex As Exception
                            End Try
                        End If
                        ErgJe = iBSDec(dtKABMED.Rows(x)("ERG"))
                    End If
                    If iBSStr(dtKABMED.Rows(x)("ADRNAE")).Trim <> "" Then
                        x = x + 1
                        atab(3) = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim      ' Ansatz generieren
                        ttab(3) = iBSStr(dtKABMED.Rows(x)("TERM")).Trim         ' Term generieren
                        If ttab(3).IndexOf(".") >= 0 Then       ' Punkt in Komma umbauen
                            Try
                                ttab(3) = ttab(3).Replace(".", ",")
                            Catch ex As Exception
                            End Try
                        End If
                        ErgJe = iBSDec(dtKABMED.Rows(x)("ERG"))
                    End If
                    If iBSStr(dtKABMED.Rows(x)("ADRNAE")).Trim <> "" Then
                        x = x + 1
                        atab(4) = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim      ' Ansatz generieren
                        ttab(4) = iBSStr(dtKABMED.Rows(x)("TERM")).Trim         ' Term generieren
                        If ttab(4).IndexOf(".") >= 0 Then       ' Punkt in Komma umbauen
                            Try
                                ttab(4) = ttab(4).Replace(".", ",")
                            Catch ex As Exception
                            End Try
                        End If
                        ErgJe = iBSDec(dtKABMED.Rows(x)("ERG"))
                    End If
                    If iBSStr(dtKABMED.Rows(x)("ADRNAE")).Trim <> "" Then
                        x = x + 1
                        atab(5) = iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim      ' Ansatz generieren
                        ttab(5) = iBSStr(dtKABMED.Rows(x)("TERM")).Trim         ' Term generieren
                        If ttab(5).IndexOf(".") >= 0 Then       ' Punkt in Komma umbauen
                            Try
                                ttab(5) = ttab(5).Replace(".", ",")
                            Catch ex As Exception
                            End Try
                        End If
                        ErgJe = iBSDec(dtKABMED.Rows(x)("ERG"))
                    End If
                Catch ex As Exception
                    x = x - 1
                End Try
                ' Kz follows the chain's last row when that row ends the chain.
                If iBSStr(dtKABMED.Rows(x)("ADRNAE")).Trim = "" Then
                    Kz = iBSStr(dtKABMED.Rows(x)("KZ")).Trim
                End If
                ' "**" powers are rewritten as "^" for the evaluator.
                If ttab(0).IndexOf("**") >= 0 Then ttab(0) = ttab(0).Replace("**", "^")
                If ttab(1).IndexOf("**") >= 0 Then ttab(1) = ttab(1).Replace("**", "^")
                If ttab(2).IndexOf("**") >= 0 Then ttab(2) = ttab(2).Replace("**", "^")
                If ttab(3).IndexOf("**") >= 0 Then ttab(3) = ttab(3).Replace("**", "^")
                If ttab(4).IndexOf("**") >= 0 Then ttab(4) = ttab(4).Replace("**", "^")
                If ttab(5).IndexOf("**") >= 0 Then ttab(5) = ttab(5).Replace("**", "^")
                ttab(0) = ttab(0).Replace(".", "")
                ttab(1) = ttab(1).Replace(".", "")
                ttab(2) = ttab(2).Replace(".", "")
                ttab(3) = ttab(3).Replace(".", "")
                ttab(4) = ttab(4).Replace(".", "")
                ttab(5) = ttab(5).Replace(".", "")

                Call L_RECHNEN_F91(ttab(0) & ttab(1) & ttab(2) & ttab(3) & ttab(4) & ttab(5), Fak, Erg, OK, iBSStr(dtKABMED.Rows(x)("BLATT")).Trim, iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim)

            ElseIf Formel = 0 Or Formel = 30 Then
                ' Fak and its sign are read again, but only for a row without ADRNAE.
                If iBSStr(dtKABMED.Rows(x)("ADRNAE")).Trim = "" Then     'nur beim ersten Aufruf Fak und Vorzeichen holen
                    Fak = iBSDec(dtKABMED.Rows(x)("FAKTOR"))
                    If iBSStr(dtKABMED.Rows(x)("VZ")).Trim = "-" Then
                        If Fak = 0 Then Fak = 1
                        Fak = Fak * -1
                    End If
                End If

                ' A term that starts with "=" has no first operand and is replaced by a zero term.
                If TMP_Ansatz.Substring(0, 1) = "=" Then
                    TMP_Ansatz = "0,000="
                End If

                ' Power logging is off for this generated term and is restored right after the
                ' call.
                Dim PoProt_tmp As Boolean = PoProt
                PoProt = False
                Call L_RECHNEN_F91(TMP_Ansatz, Fak, Erg, OK, iBSStr(dtKABMED.Rows(x)("BLATT")).Trim, iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim)
                PoProt = PoProt_tmp

                ' The term is used up, so the next row starts a new one.
                TMP_Ansatz = ""
            ElseIf Formel = 22 Then   'Fläche nach Station
                MeI_D = iBSDec(dtKABMED.Rows(x)("WERT1"))
                MeI_E = iBSDec(dtKABMED.Rows(x)("WERT2"))
                MeI_F = iBSDec(dtKABMED.Rows(x)("WERT3"))
                MeI_G = iBSDec(dtKABMED.Rows(x)("WERT4"))
                MeI_U = iBSDec(dtKABMED.Rows(x)("WERT5"))
                Fak_Mem = iBSDec(dtKABMED.Rows(x)("FAKTOR"))
                If iBSStr(dtKABMED.Rows(x)("VZ")).Trim = "-" Then
                    Fak_Mem = Fak_Mem * -1
                End If
                Call L_F22(MeI_D, MeI_E, MeI_F, MeI_G, MeI_U, Fak_Mem, Erg)
                If F22_ME = 999 Then
                    F22_ME = 0
                    Erg = F22_ER
                Else
                    Erg = 0
                End If
            ElseIf Formel = 23 Then
                If iBSStr(dtKABMED.Rows(x)("ADR1")).Trim = "" Then
                    MeI_D = iBSDec(dtKABMED.Rows(x)("WERT1"))
                Else
                    Call L_ME_AW(iBSStr(dtKABMED.Rows(x)("ADR1")).Trim)
                    MeI_D = F23Erg
                End If
                If iBSStr(dtKABMED.Rows(x)("ADR2")).Trim = "" Then
                    MeI_E = iBSDec(dtKABMED.Rows(x)("WERT2"))
                Else
                    Call L_ME_AW(iBSStr(dtKABMED.Rows(x)("ADR2")).Trim)
                    MeI_E = F23Erg
                End If
                If iBSStr(dtKABMED.Rows(x)("ADR3")).Trim = "" Then
                    MeI_F = iBSDec(dtKABMED.Rows(x)("WERT3"))
                Else
                    Call L_ME_AW(iBSStr(dtKABMED.Rows(x)("ADR3")).Trim)
                    MeI_F = F23Erg
                End If
                If iBSStr(dtKABMED.Rows(x)("ADR4")).Trim = "" Then
                    MeI_G = iBSDec(dtKABMED.Rows(x)("WERT4"))
                Else
                    Call L_ME_AW(iBSStr(dtKABMED.Rows(x)("ADR4")).Trim)
                    MeI_G = F23Erg
                End If
                If iBSStr(dtKABMED.Rows(x)("ADR5")).Trim = "" Then
                    MeI_U = iBSDec(dtKABMED.Rows(x)("WERT5"))
                Else
                    Call L_ME_AW(iBSStr(dtKABMED.Rows(x)("ADR5")).Trim)
                    MeI_U = F23Erg
                End If

                Fak_Mem = iBSDec(dtKABMED.Rows(x)("FAKTOR"))
                If iBSStr(dtKABMED.Rows(x)("VZ")).Trim = "-" Then
                    Fak_Mem = Fak_Mem * -1
                End If
                Call L_F23(MeI_D, MeI_E, MeI_F, MeI_G, MeI_U, Fak_Mem, Erg, iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim)
            Else
                If Formel = 25 Then GoTo Rechn

                ' Any other formula sends its operands and operators to KABME310.L_REB, which
                ' returns the term to evaluate in Ansatz_21 and its status in DollarStatus.
                MeA_D = iBSStr(dtKABMED.Rows(x)("ADR1")).Trim
                MeA_E = iBSStr(dtKABMED.Rows(x)("ADR2")).Trim
                MeA_F = iBSStr(dtKABMED.Rows(x)("ADR3")).Trim
                MeA_G = iBSStr(dtKABMED.Rows(x)("ADR4")).Trim
                MeA_U = iBSStr(dtKABMED.Rows(x)("ADR5")).Trim

                WeA_D = iBSDec(dtKABMED.Rows(x)("WERT1")).ToString("####0.000")
                WeA_E = iBSDec(dtKABMED.Rows(x)("WERT2")).ToString("####0.000")
                WeA_F = iBSDec(dtKABMED.Rows(x)("WERT3")).ToString("####0.000")
                WeA_G = iBSDec(dtKABMED.Rows(x)("WERT4")).ToString("####0.000")
                WeA_U = iBSDec(dtKABMED.Rows(x)("WERT5")).ToString("####0.000")

                RA_D = iBSStr(dtKABMED.Rows(x)("RZ1")).Trim
                RA_E = iBSStr(dtKABMED.Rows(x)("RZ2")).Trim
                RA_F = iBSStr(dtKABMED.Rows(x)("RZ3")).Trim
                RA_G = iBSStr(dtKABMED.Rows(x)("RZ4")).Trim
                RA_U = iBSStr(dtKABMED.Rows(x)("RZ5")).Trim

                If MeA_D <> "" Then
                    WeA_D = MeA_D
                End If

                If MeA_E <> "" Then
                    WeA_E = MeA_E
                End If

                If MeA_F <> "" Then
                    WeA_F = MeA_F
                End If

                If MeA_G <> "" Then
                    WeA_G = MeA_G
                End If

                If MeA_U <> "" Then
                    WeA_U = MeA_U
                End If

                If WeA_D = "0,000" Then WeA_D = ""
                If WeA_E = "0,000" Then WeA_E = ""
                If WeA_F = "0,000" Then WeA_F = ""
                If WeA_G = "0,000" Then WeA_G = ""
                If WeA_U = "0,000" Then WeA_U = ""

                Call My.Forms.KABME310.L_REB(Formel, WeA_D, WeA_E, WeA_F, WeA_G, WeA_U, RA_D, RA_E, RA_F, RA_G, RA_U, Ansatz_21)

                ' −1 (reported as missing values) and −2 (reported as a formula that cannot be
                ' processed) are logged and stop the rest of this position. Rows already handled
                ' have been written already, and the remaining rows keep their stored values.
                If DollarStatus = -1 Then                                           '--- fehlende Werte
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & ":In der Formel '" & _
                    iBSInt(dtKABMED.Rows(x)("FORMEL")) & _
                    "' sind nicht alle benötigten Werte vorhanden [Blatt=" & iBSStr(dtKABMED.Rows(x)("BLATT")).Trim & "|" & _
                    "Adresse=" & iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim & "]."
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlFehler = AnzahlFehler + 1
                    Exit For
                End If

                If DollarStatus = -2 Then                                           '--- Formel zur Zeit unbearbeitbar
                    drPROTO = dtPROTO.NewRow
                    drPROTO("TEXT") = G_DROZ & ":Die Formel '" & _
                    iBSInt(dtKABMED.Rows(x)("FORMEL")) & _
                    "' kann nicht bearbeitet werden oder fehlt [Blatt=" & iBSStr(dtKABMED.Rows(x)("BLATT")).Trim & "|" & _
                    "Adresse=" & iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim & "]."
                    dtPROTO.Rows.Add(drPROTO)
                    AnzahlFehler = AnzahlFehler + 1
                    Exit For
                End If

                ' The generated term is evaluated with power logging off. Fak is the value from
                ' the ADRVOR check above.
                Dim PoProt_tmp As Boolean = PoProt
                PoProt = False
                Call L_RECHNEN_F91(Ansatz_21, Fak, Erg, OK, iBSStr(dtKABMED.Rows(x)("BLATT")).Trim, iBSStr(dtKABMED.Rows(x)("ADRESSE")).Trim)
                PoProt = PoProt_tmp
            End If
' Rechn target. When evaluation failed or the row was not evaluated, the stored ERG is kept as the
' result.
Rechn:
            If OK = False Then
                Erg = ErgJe
            End If

            ' A "=" in RZ2..RZ5 of a Formula 23 row ends the station chain, so the next Formula 23
            ' row starts a new one. RZ1 is not considered for this.
            If Formel = 23 Then                                                 ' Prüfen ob Formel 23 Daten nicht stimmen RZ1 dem Nachfolgeadressenwert 20.08.2019
                RZ1 = iBSStr(dtKABMED.Rows(x)("RZ1")).Trim
                Dim RZ2 As String = iBSStr(dtKABMED.Rows(x)("RZ2")).Trim
                Dim RZ3 As String = iBSStr(dtKABMED.Rows(x)("RZ3")).Trim
                Dim RZ4 As String = iBSStr(dtKABMED.Rows(x)("RZ4")).Trim
                Dim RZ5 As String = iBSStr(dtKABMED.Rows(x)("RZ5")).Trim
                If RZ2 = "=" Or RZ3 = "=" Or RZ4 = "=" Or RZ5 = "=" Then
                    DM23 = 0
                    DF23 = 0
                End If
            End If

            ' Any other formula also breaks the Formula 23 chain.
            If Formel <> 23 Then
                DM23 = 0
            End If

            ' For Formula 0, the values after the first "=" are cleared to DBNull. Example: "=" in
            ' RZ2 clears WERT3 to WERT5. Update writes this back.
            If Formel = 0 Then
                If iBSStr(dtKABMED.Rows(x)("RZ1")).Trim = "=" Then
                    dtKABMED.Rows(x)("WERT2") = System.DBNull.Value
                    dtKABMED.Rows(x)("WERT3") = System.DBNull.Value
                    dtKABMED.Rows(x)("WERT4") = System.DBNull.Value
                    dtKABMED.Rows(x)("WERT5") = System.DBNull.Value
                ElseIf iBSStr(dtKABMED.Rows(x)("RZ2")).Trim = "=" Then
                    dtKABMED.Rows(x)("WERT3") = System.DBNull.Value
                    dtKABMED.Rows(x)("WERT4") = System.DBNull.Value
                    dtKABMED.Rows(x)("WERT5") = System.DBNull.Value
                ElseIf iBSStr(dtKABMED.Rows(x)("RZ3")).Trim = "=" Then
                    dtKABMED.Rows(x)("WERT4") = System.DBNull.Value
                    dtKABMED.Rows(x)("WERT5") = System.DBNull.Value
                ElseIf iBSStr(dtKABMED.Rows(x)("RZ4")).Trim = "=" Then
                    dtKABMED.Rows(x)("WERT5") = System.DBNull.Value
                End If
            End If

            ' For Formula 23, only the first zero among WERT2..WERT5 is cleared. Example: WERT2 4,
            ' WERT3 0, WERT4 0 clears WERT3 only.
            If Formel = 23 Then
                If iBSDec(dtKABMED.Rows(x)("WERT2")) = 0 Then
                    dtKABMED.Rows(x)("WERT2") = System.DBNull.Value
                ElseIf iBSDec(dtKABMED.Rows(x)("WERT3")) = 0 Then
                    dtKABMED.Rows(x)("WERT3") = System.DBNull.Value
                ElseIf iBSDec(dtKABMED.Rows(x)("WERT4")) = 0 Then
                    dtKABMED.Rows(x)("WERT4") = System.DBNull.Value
                ElseIf iBSDec(dtKABMED.Rows(x)("WERT5")) = 0 Then
                    dtKABMED.Rows(x)("WERT5") = System.DBNull.Value
                End If
            End If

            ' A Z row adds its result to both subtotals, stores the Z subtotal in ZSU and restarts
            ' only Z. A P row stores the P subtotal and restarts only P. Example: 2, 3, Z row 5,
            ' 4, P row 1 gives ZSU 10 on the Z row and 15 on the P row. Other rows get ZSU 0, and
            ' H rows are kept out of both subtotals.
            If Kz = "Z" Then
                ErgJeSumme_Z = ErgJeSumme_Z + Erg
                ErgJeSumme_P = ErgJeSumme_P + Erg
                dtKABMED.Rows(x)("ZSU") = ErgJeSumme_Z
                dtKABMED.Rows(x)("ERG") = Erg
                ErgJeSumme_Z = 0
            ElseIf Kz = "P" Then
                ErgJeSumme_P = ErgJeSumme_P + Erg
                dtKABMED.Rows(x)("ZSU") = ErgJeSumme_P
                dtKABMED.Rows(x)("ERG") = Erg
                ErgJeSumme_P = 0
            Else
                dtKABMED.Rows(x)("ERG") = Erg
                dtKABMED.Rows(x)("ZSU") = 0
                If Kz <> "H" Then
                    ErgJeSumme_Z = ErgJeSumme_Z + Erg
                    ErgJeSumme_P = ErgJeSumme_P + Erg
                End If
            End If

            ' H rows are excluded. Each amount is rounded to cents: 12.345 × 10.50 = 129.6225
            ' becomes 129.62.
            If LeistungAus = True Or LeistungLeise = True Then
                If iBSStr(dtKABMED.Rows(x)("KZ")).Trim <> "H" Then
                    Leistungsstand = Leistungsstand + Math.Round(Erg * _ep, 2, MidpointRounding.AwayFromZero)
                End If
            End If

            ' yyyyMMdd strings of fixed width sort like the dates they encode, so plain string
            ' comparison picks the range. An empty Datum_1619 compares as smaller and goes to
            ' Summe_19. Unlike Leistungsstand, H rows count here.
            If Datum_1619 >= "20200701" And Datum_1619 <= "20201231" Then
                Summe_16 += Math.Round(Erg * _ep, 2, MidpointRounding.AwayFromZero)
            Else
                Summe_19 += Math.Round(Erg * _ep, 2, MidpointRounding.AwayFromZero)
            End If

            Try
                ' Each processed row triggers an Update of all pending changes in dtKABMED. If it
                ' fails, a GL.Fehlermeldung is created and the rest of the position is skipped.
                daKABMED.Update(dtKABMED)
            Catch ex As Exception
                Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
                Exit For
            End Try

        Next

    End Sub
    ''' <summary>
    ''' Evaluates the part of _term before the first "=". First, every address reference (digit,
    ''' capital letter, digit) is replaced with its stored value through L_ME_AW. The result, scaled
    ''' by _fak unless that is 0 or 1, is rounded to 6 places and then to nako places. Example:
    ''' 2,500*4,000 with factor 1.5 gives 15.000000 and then 15.000. Because of the two steps,
    ''' 1.2344996 becomes 1.234500 and then 1.235 at three places.
    ''' </summary>
    Sub L_RECHNEN_F91(ByVal _term As String, ByRef _fak As Decimal, ByRef _erg As Decimal, ByRef _ok As Boolean, ByVal _blatt As String, ByVal _adresse As String)

        Dim tab(2) As String
        ' A term without "=" gives a one-element array, and the whole term is evaluated.
        tab = _term.Split("=")
        DollarStatus = 0
        _ok = False

        ' Each pass replaces one reference in tab(0), passed ByRef. The loop ends when no pattern
        ' is left or when L_ME_AW reports an error through DollarStatus.
        While tab(0) Like "*#[A-Z]#*" Or tab(0) Like "*#[A-Z]#*" Or _
            tab(0) Like "*#[A-Z]#*" Or tab(0) Like "*#[A-Z]#*"       ' Ansätze aufgeben und lesen !!!!!!!!!

            _ok = True                                            ' Rechenoperationen dürfen weitergeführt werden....
            Call L_ME_AW(tab(0))    ' Neuen Ansatz als aufzulösende Formel neu vorbereiten.....

            If DollarStatus < 0 Then
                _ok = False
                Exit Sub
            End If

        End While

        _ok = True                                            ' Rechenoperationen dürfen weitergeführt werden....

        ' The upper-case names are changed to lower case before evaluation. Replace is
        ' case-sensitive and also changes these letter pairs inside longer words.
        tab(0) = tab(0).Replace("PI", "pi")
        tab(0) = tab(0).Replace("SIN", "sin")
        tab(0) = tab(0).Replace("TAN", "tan")

        rechner1 = New rechnen
        Try
            If _fak = 0 Or _fak = 1 Then
                _erg = Math.Round(rechner1.Eval(tab(0), GRADEINGABEN), 6, MidpointRounding.AwayFromZero)
            Else
                _erg = Math.Round(_fak * (rechner1.Eval(tab(0), GRADEINGABEN)), 6, MidpointRounding.AwayFromZero)
            End If
            _erg = Math.Round(_erg, nako, MidpointRounding.AwayFromZero)

        Catch ex As Exception
            ' An evaluation error is logged with sheet, address and term. _erg is left unchanged
            ' and _ok returns False, so L_NR_OZ keeps the stored ERG.
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = "Blatt:" & _blatt & " | Adresse:" & _adresse & " | " & G_DROZ & ":Fehler bei der Auswertung von '" & _term & "'. Bitte überprüfen!!"
            dtPROTO.Rows.Add(drPROTO)
            AnzahlFehler = AnzahlFehler + 1
            DollarStatus = -1
            _ok = False
            Exit Sub
        End Try
        ' The original _term is checked, so a Formula 91 term counts once its "**" has been
        ' rewritten to "^". The result is appended directly after the term text in the message,
        ' and each such entry counts in AnzahlFehler.
        If PoProt = True Then
            If _term.IndexOf("^") >= 0 Or _term.IndexOf("**") >= 0 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = "Blatt:" & _blatt & " | Adresse:" & _adresse & " | " & G_DROZ & ":Potenzterm '" & _term & _erg.ToString("#####0.000") & "'. Ggf. überprüfen!!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlFehler = AnzahlFehler + 1
            End If
        End If

    End Sub
    ''' <summary>
    ''' Replaces the first address reference in _term with that address's stored value. The
    ''' reference is found from the first capital letter in the term that has a digit directly
    ''' before it and a digit or nothing after it: up to four digits before it,
    ''' the letter, and exactly one digit after it. Example: "12B3*2,000=" gives the address "12B3",
    ''' which is padded with leading zeros to six characters as "0012B3". If that row holds 4.5, the
    ''' term becomes "4,500*2,000=". Capital letters without such digits, as in PI or SIN, are
    ''' skipped. If no letter qualifies, the integer conversions throw.
    ''' </summary>
    Private Sub L_ME_AW(ByRef _term As String)

        ' es werden Ansätze gesucht.....
        Dim Ansatz As String = ""
        Dim Zehner As Integer = 0

        Dim D1 As Integer = 0

        Dim Zaehler As Integer = 0
        Dim A100 As Integer = 0
        Dim A010 As Integer = 0
        Dim A001 As Integer = 0

        Dim laenge As Integer = _term.Length
        Dim CL As Integer                 ' Länge des Ansatzes
        Dim TMP_Ansatz As String = ""
        Dim anfangpos As Integer
        Dim endepos As Integer

        Do Until Zaehler >= laenge
            ' The first capital letter with a digit directly before it and a digit or the string
            ' end after it is selected. Zaehler > 0 keeps Substring(Zaehler − 1) from getting a
            ' negative index.
            If Zaehler > 0 AndAlso (_term.Substring(Zaehler - 1) Like "#[A-Z]#*" Or _term.Substring(Zaehler - 1) Like "#[A-Z]") Then
                Ansatz = _term.Substring(Zaehler, 1)
                Try
                    Zehner = _term.Substring(Zaehler + 1, 1)
                Catch ex As Exception
                    ' When the letter is the last character, the digit after it becomes 0.
                    Zehner = 0
                End Try
                Exit Do
            End If
            Zaehler += 1

        Loop

        ' anfangpos and endepos mark the span to replace. endepos is the digit after the letter,
        ' and anfangpos moves left as more leading digits are found.
        anfangpos = Zaehler
        endepos = Zaehler + 1

        ' A100 is the digit directly before the letter. The blocks below look up to three more
        ' positions to the left. Example: "3B1*2=" has the letter at index 1, so the next lookup
        ' index is negative, the catch fires, and the address is "3B1", padded to "0003B1".
        A100 = _term.Substring(Zaehler - 1, 1)

        anfangpos = Zaehler - 1

        Try
            If _term.Substring(Zaehler - 2, 1) >= "0" And _term.Substring(Zaehler - 2, 1) <= "9" Then
                A010 = _term.Substring(Zaehler - 2, 1)
                anfangpos = Zaehler - 2
            Else
                TMP_Ansatz = A100 & Ansatz & Zehner
                anfangpos = Zaehler - 1
                anfangpos = Zaehler - 1
                GoTo wauswerten
            End If

        Catch ex As Exception
            TMP_Ansatz = A100 & Ansatz & Zehner
            GoTo wauswerten
        End Try

        Try
            If _term.Substring(Zaehler - 3, 1) >= "0" And _term.Substring(Zaehler - 3, 1) <= "9" Then
                A001 = _term.Substring(Zaehler - 3, 1)
                anfangpos = Zaehler - 3

            Else
                TMP_Ansatz = A010 & A100 & Ansatz & Zehner
                anfangpos = Zaehler - 2
                GoTo wauswerten
            End If

        Catch ex As Exception
            TMP_Ansatz = A010 & A100 & Ansatz & Zehner
            anfangpos = Zaehler - 2
            GoTo wauswerten
        End Try


        Try
            If _term.Substring(Zaehler - 4, 1) >= "0" And _term.Substring(Zaehler - 4, 1) <= "9" Then
                D1 = _term.Substring(Zaehler - 4, 1)
                anfangpos = Zaehler - 4
                TMP_Ansatz = D1 & A001 & A010 & A100 & Ansatz & Zehner
            Else
                TMP_Ansatz = A001 & A010 & A100 & Ansatz & Zehner
                anfangpos = Zaehler - 3
            End If

        Catch ex As Exception
            TMP_Ansatz = A001 & A010 & A100 & Ansatz & Zehner
            anfangpos = Zaehler - 3
        End Try

wauswerten:

        CL = TMP_Ansatz.Length

        If CL = 3 Then
            TMP_Ansatz = "000" & TMP_Ansatz
        End If

        If CL = 4 Then
            TMP_Ansatz = "00" & TMP_Ansatz
        End If

        If CL = 5 Then
            TMP_Ansatz = "0" & TMP_Ansatz
        End If

        Dim LC_cmd_21 As OdbcCommand = New OdbcCommand
        LC_cmd_21.Parameters.Clear()
        Try
            With LC_cmd_21
                .Connection = cnnPGMKAIBS
                ' The lookup covers the whole project, not only the current sheet or position. If
                ' several rows share the address, the first one returned is used.
                .CommandText = "SELECT * FROM KABMED " & _
                        "WHERE FIRMA = ? AND PROJEKT = ? AND ADRESSE = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .Parameters.Add("ADRESSE", OdbcType.Char).Value = TMP_Ansatz

                .CommandType = CommandType.Text
            End With

            daKABMED1.SelectCommand = LC_cmd_21
            dtKABMED1 = New DataTable
            daKABMED1.Fill(dtKABMED1)

            ' An unknown address is logged and ends the lookup with DollarStatus −1. _term stays
            ' unchanged, and L_RECHNEN_F91 stops its loop on that status.
            If dtKABMED1.Rows.Count = 0 Then                                      'keine Datensätze vorhanden
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & ":Fehler an Adresse '" & TMP_Ansatz & "'. Nicht vorhanden!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlFehler += 1

                DollarStatus = -1
                Exit Sub

            End If
        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            DollarStatus = -1
            Exit Sub
        Finally
            If Not LC_cmd_21 Is Nothing Then
                LC_cmd_21.Dispose()
            End If
        End Try

        Dim _ZSU_ME As Decimal = 0

        ' A reference to a comment row counts as an error.
        If iBSStr(dtKABMED1.Rows(0)("KZ")).Trim = "*" Then
            drPROTO = dtPROTO.NewRow
            drPROTO("TEXT") = G_DROZ & ":Fehler an Adresse '" & TMP_Ansatz & " -->Kommentarzeile!"
            dtPROTO.Rows.Add(drPROTO)
            AnzahlFehler += 1
            DollarStatus = -1
            Exit Sub
        Else
            ' A row with a nonzero ZSU (a subtotal row) supplies its subtotal, otherwise its ERG.
            ' Example: a Z row with ERG 5 and ZSU 10 supplies 10.
            If iBSDec(dtKABMED1.Rows(0)("ZSU")) = 0 Then
                _ZSU_ME = iBSDec(dtKABMED1.Rows(0)("ERG"))
            Else
                _ZSU_ME = iBSDec(dtKABMED1.Rows(0)("ZSU"))
            End If

            ' F23Erg is set before the splice, so Formula 23 callers get the value even if
            ' building the new term fails.
            F23Erg = _ZSU_ME
            Try
                ' laenge becomes the number of characters after endepos. Example: "12B3*2,000="
                ' has length 11, anfangpos 0 and endepos 3, so 11 − 3 − 1 = 7 characters,
                ' "*2,000=", follow the inserted value.
                laenge = laenge - endepos - 1
                _term = _term.Substring(0, anfangpos) & _ZSU_ME.ToString("########0.000") & _term.Substring((endepos + 1), laenge)
            Catch ex As Exception
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & ":Fehler beim Zusammensetzen des Neuen Ansatzes!"
                dtPROTO.Rows.Add(drPROTO)
                AnzahlFehler = AnzahlFehler + 1
                DollarStatus = -1
                Exit Sub
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Reports the number of findings. Depending on the ASK answer it either stops or writes
    ''' dtPROTO to a text file and opens it in Notepad.
    ''' </summary>
    Private Sub L_ANZFE()

        ASKText = ""
        PutItemID(ASKText, "T0", "Es sind '" & AnzahlFehler & "' Hinweise oder Warnungen aufgelistet worden!")
        PutItemID(ASKText, "T1", "")
        PutItemID(ASKText, "T2", "")
        PutItemID(ASKText, "T3", "")
        PutItemID(ASKText, "T4", "")
        PutItemID(ASKText, "T5", "")
        PutItemID(ASKText, "B0", "OK")
        PutItemID(ASKText, "B1", "Nicht anzeigen")
        PutItemID(ASKText, "B2", "")
        PutItemID(ASKText, "B3", "")
        PutItemID(ASKText, "B4", "")
        PutItemID(ASKText, "B5", "")
        PutItemID(ASKText, "BI", "I")
        DollarStatus = 0
        Call ASK()
        ' The answer comes back in DollarStatus. A value above 1 ends here without writing the
        ' file.
        If DollarStatus > 1 Then Exit Sub

        ' One file per user in TMPDIR. CreateText overwrites the previous run's file.
        Dim tmp_Datei As String = TMPDIR & "\Nachrechnung_" & AppVar.BENUTZER & ".txt"
        Using sw As System.IO.StreamWriter = System.IO.File.CreateText(tmp_Datei)

        sw.Write("Protokoll Projektnachrechnung Adressen: " & Date.Now & " von: " & AppVar.BENUTZERNAME & vbNewLine)
        ' The project name comes from the row loaded in L_HOLE_VG and stays empty without it.
        sw.Write("Projekt: " & iBSStr(BAR_Global.PROJEKT_NR).Trim & " - " & If(dtKABPRO.Rows.Count > 0, iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim, "") & vbNewLine & vbNewLine)
        For Each dr As DataRow In dtPROTO.Rows
            sw.Write(dr("TEXT") & vbNewLine)
        Next
        End Using

        Process.Start("notepad.exe", tmp_Datei)
    End Sub
    ''' <summary>
    ''' Sets nako from the GLME entry of the position's unit. It does nothing unless nako_oz is True
    ''' and a unit is given. An empty KALK_NK gives 3, a value of 0 or more is used as is, and a
    ''' negative value or a missing row leaves nako unchanged.
    ''' </summary>
    Public Sub L_LESE_ME(ByVal _me As String)
        If nako_oz = False Then Exit Sub
        If _me = "" Then Exit Sub

        Dim LC_cmd3 As OdbcCommand = New OdbcCommand                                        ' lesen der Bef. je Me 
        LC_cmd3.Parameters.Clear()
        Try
            With LC_cmd3
                .Connection = cnnPGMDBIBS
                .CommandText = "SELECT * FROM GLME " & _
                        "WHERE FIRMA = ? AND ME = ?"
                .Parameters.Add("FIRMA", OdbcType.Char).Value = 0
                ' The unit is looked up in lower case, with firm 0.
                .Parameters.Add("ME", OdbcType.Char).Value = _me.ToLower
                .CommandType = CommandType.Text
            End With

            daGLME.SelectCommand = LC_cmd3
            dtGLME.Clear()
            daGLME.Fill(dtGLME)

            If dtGLME.Rows.Count = 0 Then                                      'keine Datensätze vorhanden
                Exit Sub
            End If

            If iBSStr(dtGLME.Rows(0)("KALK_NK")).Trim = "" Then
                nako = 3
            ElseIf iBSInt(dtGLME.Rows(0)("KALK_NK")) >= 0 Then
                nako = iBSInt(dtGLME.Rows(0)("KALK_NK"))
            End If

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not LC_cmd3 Is Nothing Then
                LC_cmd3.Dispose()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Entry point called from Load. It reads the request flags, prepares the status bar, shows the
    ''' form, opens the connections, reads the defaults, builds the adapters' write commands and
    ''' finally runs L_NR. Any setup error returns before L_NR, and the form stays open.
    ''' </summary>
    Public Sub L_START()

        Call KASOUT.START_INI()

        ' VerbindungsOffizier carries the caller's request and is cleared once read, so the mode
        ' is not picked up again. In silent mode L_NR later writes the result back into it.
        If BAR_Global.VerbindungsOffizier = "Leistungsstand" Then
            BAR_Global.VerbindungsOffizier = ""
            LeistungAus = True
        End If
        If BAR_Global.VerbindungsOffizier = "Leistungsstand_AZ111" Then
            BAR_Global.VerbindungsOffizier = ""
            LeistungLeise = True
        End If

        Me.Text = Me_Text

        Call Me.iBS_SetStatusTextWidth(9999)                                                                         ' STATUSMELDUNG
        Me.iBS_StatusStrip.ForeColor = BAR_Global.STATUS_FARBE_V
        Me.iBS_StatusStrip.BackColor = BAR_Global.STATUS_FARBE_H

        ' MultiScreen-Handling
        Me.AutoScaleMode = AutoScaleMode.Dpi

        ' The form is shown before the long work starts, so the status text and progress bar are
        ' visible.
        Me.Show()
        Me.Refresh()

        Me.Icon = My.Resources.Icon.Master_Joda

        ' Initialisierungen
        StartMerker = True


        ' Verbindungen
        Try
            ' A failed open only sets DollarStatus to −999. Setup continues, and the first query
            ' on a closed connection then fails into its own handler.
            cnnPGMDBIBS.ConnectionString = AppVar.cnnStrgDBIBS
            cnnPGMDBIBS.Open()
            cnnPGMKAIBS.ConnectionString = AppVar.cnnStrgKAIBS
            cnnPGMKAIBS.Open()
        Catch ex As Exception
            DollarStatus = -999
        End Try

        ' ProgressbarDLL initialisieren
        Call L_PB_ANZ("AUS", 0)

        Call L_HOLE_VG()                                                    'Vorgabe lesen

        'DataAdapter initialisieren

        'Tabelle KABPOS
        Dim LC_cmd As OdbcCommand = New OdbcCommand
        LC_cmd.Parameters.Clear()
        Try
            With LC_cmd
                .Connection = cnnPGMKAIBS
                ' FIRMA = −1 is meant to load only the column schema, which the command builder
                ' needs to generate the insert, update and delete commands.
                .CommandText = "SELECT * FROM KABPOS WHERE FIRMA = -1"
                .CommandType = CommandType.Text
            End With

            daKABPOS.SelectCommand = LC_cmd
            dtKABPOS = New DataTable
            daKABPOS.Fill(dtKABPOS)

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try
        Try
            cbKABPOS = New OdbcCommandBuilder(daKABPOS)
            ' True makes the generated parameters use column names.
            daKABPOS.InsertCommand = cbKABPOS.GetInsertCommand(True)
            daKABPOS.UpdateCommand = cbKABPOS.GetUpdateCommand(True)
            daKABPOS.DeleteCommand = cbKABPOS.GetDeleteCommand(True)
        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try

        'Tabelle KABMED
        Dim LC_cmd2 As OdbcCommand = New OdbcCommand
        LC_cmd2.Parameters.Clear()
        Try
            With LC_cmd2
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMED WHERE FIRMA = -1"

                .CommandType = CommandType.Text
            End With

            daKABMED.SelectCommand = LC_cmd2
            dtKABMED = New DataTable
            daKABMED.Fill(dtKABMED)

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try
        Try
            cbKABMED = New OdbcCommandBuilder(daKABMED)
            daKABMED.InsertCommand = cbKABMED.GetInsertCommand(True)
            daKABMED.UpdateCommand = cbKABMED.GetUpdateCommand(True)
            daKABMED.DeleteCommand = cbKABMED.GetDeleteCommand(True)
        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try

        'Tabelle KABMEK
        Dim LC_cmd4 As OdbcCommand = New OdbcCommand
        LC_cmd4.Parameters.Clear()
        Try
            With LC_cmd4
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK WHERE FIRMA = -1"

                .CommandType = CommandType.Text
            End With

            daKABMEK.SelectCommand = LC_cmd4
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try
        Try
            cbKABMEK = New OdbcCommandBuilder(daKABMEK)
            daKABMEK.InsertCommand = cbKABMEK.GetInsertCommand(True)
            daKABMEK.UpdateCommand = cbKABMEK.GetUpdateCommand(True)
            daKABMEK.DeleteCommand = cbKABMEK.GetDeleteCommand(True)
        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally

        End Try

        ' Runs only after all three adapters are prepared.
        Call L_NR()
        Exit Sub

    End Sub

    ''' <summary>
    ''' All three branches are empty, so every key goes to the default handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If keyData = Keys.Control Then
            ' hier kann Ctrl-Taste bearbeitet werden !!!
        ElseIf keyData = Keys.F2 Then
            ' hier kann F2 bearbeitet werden !!!
        ElseIf keyData = Keys.Enter Then
            ' hier kann Return abgefangen werden !!!
        End If

        Return MyBase.ProcessDialogKey(keyData)             ' Beibehaltung der eigentlich vorgesehenen Funktionalität

    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' An Enter whose LParam equals the fixed value is turned into a Tab and consumed. Every
        ' other key goes to the default handling.
        If keyData = Keys.Enter Then

            Dim lParam As Integer = msg.LParam
            If (lParam = 20080415) Then
                SendKeys.Send("{TAB}")
                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Loads the project row and copies the OZ digit counts per level into the G_OZ* settings. It
    ''' returns False when the project is missing or the read fails.
    ''' </summary>
    Private Function InitPGM() As Boolean
        InitPGM = True
        Dim LC_cmd As OdbcCommand = New OdbcCommand

        'Tabelle KABPRO 
        Try
            With LC_cmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .CommandType = CommandType.Text
            End With

            daKABPRO.SelectCommand = LC_cmd
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(BAR_Global.dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                Call ASK()

                InitPGM = False
                Exit Function
            End If

            G_OZST5 = iBSInt(dtKABPRO.Rows(0)("OZ_S5_STELLEN"))
            G_OZST4 = iBSInt(dtKABPRO.Rows(0)("OZ_S4_STELLEN"))
            G_OZST3 = iBSInt(dtKABPRO.Rows(0)("OZ_S3_STELLEN"))
            G_OZST2 = iBSInt(dtKABPRO.Rows(0)("OZ_S2_STELLEN"))
            G_OZST1 = iBSInt(dtKABPRO.Rows(0)("OZ_S1_STELLEN"))
            G_OZPOS = iBSInt(dtKABPRO.Rows(0)("OZ_PO_STELLEN"))
            G_OZIND = iBSInt(dtKABPRO.Rows(0)("OZ_IX_STELLEN"))

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            InitPGM = False
            Exit Function
        Finally
            If Not LC_cmd Is Nothing Then
                LC_cmd.Dispose()
            End If
        End Try

    End Function

#Region "Diverse Funktionen"
    ''' <summary>
    ''' An empty or DBNull field (ToString gives "") clears the combo. Otherwise the value is
    ''' converted to Integer.
    ''' </summary>
    Private Sub DB2UCBOInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo)
        If ue_dr(ue_FeldName).ToString <> "" Then
            ue_UCBO.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UCBO.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Empty and zero both show 0 in the editor.
    ''' </summary>
    Private Sub DB2UNEDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CDbl(ue_dr(ue_FeldName)) <> 0.0# Then
            ue_UNE.Value = CDbl(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Empty and zero both leave the editor empty.
    ''' </summary>
    Private Sub DB2UNEInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CInt(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CInt(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    Private Sub DB2UNELong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor)
        If ue_dr(ue_FeldName).ToString <> "" AndAlso CLng(ue_dr(ue_FeldName)) <> 0 Then
            ue_UNE.Value = CLng(ue_dr(ue_FeldName))
        Else
            ue_UNE.Value = Nothing
        End If
    End Sub
    ''' <summary>
    ''' The reverse direction. When the combo has no value, the field gets DBNull if ue_DBNull is
    ''' True, otherwise ue_Wert.
    ''' </summary>
    Private Sub UCBO2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UCBO As iBSuCombo, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UCBO.Value IsNot Nothing Then
            ue_dr(ue_FeldName) = CInt(ue_UCBO.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    ''' <summary>
    ''' An editor value of 0 counts as empty. A zero is therefore stored as DBNull or ue_Wert, never
    ''' as the entered 0.
    ''' </summary>
    Private Sub UNE2DBDouble(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Double)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0# Then
            ue_dr(ue_FeldName) = CDbl(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBInteger(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Integer)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CDbl(ue_UNE.Value) <> 0.0# Then
            ' CInt rounds to the nearest even number on .5, so 2.5 is stored as 2 and 3.5 as 4.
            ue_dr(ue_FeldName) = CInt(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
    Private Sub UNE2DBLong(ByVal ue_dr As DataRow, ByVal ue_FeldName As String, ByRef ue_UNE As iBSuNumericEditor, ByVal ue_DBNull As Boolean, ByVal ue_Wert As Long)
        If ue_UNE.Value IsNot Nothing AndAlso ue_UNE.Value.ToString <> "" AndAlso CLng(ue_UNE.Value) <> 0 Then
            ue_dr(ue_FeldName) = CLng(ue_UNE.Value)
        ElseIf ue_DBNull = True Then
            ue_dr(ue_FeldName) = System.DBNull.Value
        Else
            ue_dr(ue_FeldName) = ue_Wert
        End If
    End Sub
#End Region

    Private Sub KABNR310_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Call L_START()

    End Sub
    ''' <summary>
    ''' "AUS" hides the bar. Any other ART resets and shows it, with Maximum scaled to the number of
    ''' steps L_NR and L_NR_23 will make. Example: 75 rows give 75/10 − 1 = 6.5, which rounds away
    ''' from zero to 7, and L_NR steps at X = 10..70, which is seven times. Below 50, the maximum is
    ''' the row count itself.
    ''' </summary>
    Private Sub L_PB_ANZ(ByVal ART As String, ByVal V_MAX As Integer)

        If ART = "AUS" Then
            UPB.Hide()
            Exit Sub
        End If

        UPB.Value = 0
        UPB.Show()

        If V_MAX < 50 Then                                                                   '< 50 aufl


        ElseIf V_MAX < 100 Then                                                              '< 100 aufl
            V_MAX = Math.Round(V_MAX / 10 - 1, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 500 Then                                                              '< 500 aufl
            V_MAX = Math.Round(V_MAX / 50 - 1, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 1000 Then                                                              '< 1000 aufl
            V_MAX = Math.Round(V_MAX / 100 - 1, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 2000 Then                                                              '< 2000 aufl
            V_MAX = Math.Round(V_MAX / 200 - 1, 0, MidpointRounding.AwayFromZero)
        ElseIf V_MAX < 3000 Then                                                              '< 3000 aufl
            V_MAX = Math.Round(V_MAX / 300 - 1, 0, MidpointRounding.AwayFromZero)

        ElseIf V_MAX < 4000 Then                                                              '< 4000 aufl
            V_MAX = Math.Round(V_MAX / 400 - 1, 0, MidpointRounding.AwayFromZero)

        ElseIf V_MAX < 5000 Then                                                              '< 5000 aufl
            V_MAX = Math.Round(V_MAX / 500 - 1, 0, MidpointRounding.AwayFromZero)

        Else

            V_MAX = Math.Round(V_MAX / 1000 - 1, 0, MidpointRounding.AwayFromZero)

        End If

        UPB.Maximum = V_MAX

        If BAR_Global.UPB_WiN = True Then
            UPB.FillAppearance.ThemedElementAlpha = 0
        Else
            UPB.FillAppearance.ThemedElementAlpha = 3
            UPB.FillAppearance.ForeColor = BAR_Global.UPB_FARBE_V
            UPB.FillAppearance.BackColor = BAR_Global.UPB_FARBE_H
        End If

        UPB.Step = 1

    End Sub
    ''' <summary>
    ''' Reads the user profile, the user's KAVOR defaults (which set PoProt) and the project row,
    ''' then settles the rounding mode. With ME_RUND the places come per unit (nako_oz). Otherwise
    ''' KABPRZ's NK2_RUND "T" gives 2 places, and in every other case nako stays at 3.
    ''' </summary>
    Private Sub L_HOLE_VG()

        ' Holen des Benutzers
        Dim LC_cmd5 As OdbcCommand = New OdbcCommand
        LC_cmd5.Parameters.Clear()

        Try
            With LC_cmd5
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAUSER WHERE BENUTZER = ?"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = iBSStr(AppVar.BENUTZER).Trim
                .CommandType = CommandType.Text
            End With

            daKAUSER.SelectCommand = LC_cmd5
            dtKAUSER.Clear()
            daKAUSER.Fill(dtKAUSER)

            If dtKAUSER.Rows.Count = 0 Then                                                 'Fehlermeldung Benutzerprofil vorhanden ?
                ASKText = ""
                PutItemID(ASKText, "T0", "Benutzerprofil '" & iBSStr(AppVar.BENUTZER).Trim & " ' nicht gefunden !")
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
                Call ASK()
                ' Me.Close does not end this method, so the reads below still run.
                Me.Close()
            End If

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not LC_cmd5 Is Nothing Then
                LC_cmd5.Dispose()
            End If
        End Try


        ' Holen Norm und Vorgaben
        Dim LC_cmd As OdbcCommand = New OdbcCommand

        LC_cmd.Parameters.Clear()
        Try
            With LC_cmd
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KAVOR WHERE PROGRAMM = ? and BENUTZER = ?"
                .Parameters.Add("PROGRAMM", OdbcType.Char).Value = "KABME310"
                .Parameters.Add("BENUTZER", OdbcType.Char).Value = AppVar.BENUTZER
                .CommandType = CommandType.Text
            End With

            daKAVOR.SelectCommand = LC_cmd
            dtKAVOR.Clear()
            daKAVOR.Fill(dtKAVOR)

            Dim VOR As String = ""
            ' PoProt is True by default, and also when tsm_POPRO is empty or "T". Any other value
            ' switches it off.
            PoProt = True
            If daKAVOR.Fill(dtKAVOR) = 0 Then
                Exit Sub                                        'keine Vorgaben für den Benutzer vorhanden
            Else
                VOR = CStr(dtKAVOR.Rows(0)("DRVOR"))
                If iBSStr(GetItemID(VOR, "tsm_POPRO")) = "" Then
                    PoProt = True
                Else
                    If iBSStr(GetItemID(VOR, "tsm_POPRO")) = "T" Then
                        PoProt = True
                    Else
                        PoProt = False
                    End If
                End If

            End If

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
        Finally

        End Try

        ' The defaults are set before the project is read, so every return path leaves a defined
        ' rounding mode.
        nako = 3
        nako_oz = False

        Dim LC_cmd2 As OdbcCommand = New OdbcCommand
        Try

            With LC_cmd2
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRO WHERE FIRMA = ? AND NUMMER = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("NUMMER", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .CommandType = CommandType.Text
            End With

            daKABPRO.SelectCommand = LC_cmd2
            daKABPRO.Fill(dtKABPRO)

            If dtKABPRO.Rows.Count = 0 Then                                 'keine Datensätze vorhanden ?
                ASKText = ""
                PutItemID(ASKText, "T0", "Projekt " & iBSStr(BAR_Global.dtKAUSER.Rows(0)("PROJEKT")) & " nicht gefunden!")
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
                Call ASK()
                Me.Close()
            End If

            Dim G_PRNUMMER As String = iBSStr(dtKABPRO.Rows(0)("NUMMER")).Trim
            Dim G_PRKUEZ1 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ1")).Trim
            Dim G_PRKUEZ2 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ2")).Trim
            Dim G_PRKUEZ3 As String = iBSStr(dtKABPRO.Rows(0)("KUBEZ3")).Trim

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Me.Close()
        Finally
            If Not LC_cmd2 Is Nothing Then
                LC_cmd2.Dispose()
            End If
        End Try

        If dtKABPRO.Rows.Count = 0 Then Exit Sub
        ' With ME_RUND set, rounding is decided per position in L_LESE_ME and KABPRZ is not read.
        If iBSBool(dtKABPRO.Rows(0)("ME_RUND")) = True Then
            nako_oz = True
            Exit Sub
        End If

        Dim LC_cmd3 As OdbcCommand = New OdbcCommand
        LC_cmd3.Parameters.Clear()
        Try
            With LC_cmd3
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABPRZ " & _
                                "WHERE FIRMA = ? AND PROJEKT = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .CommandType = CommandType.Text
            End With

            daKABPRZ.SelectCommand = LC_cmd3
            dtKABPRZ = New DataTable
            daKABPRZ.Fill(dtKABPRZ)

            ' Uses the first KABPRZ row. If there is none, the indexing error goes to the handler
            ' and nako stays 3.
            Dim ptr_DATEN As String = CStr(dtKABPRZ.Rows(0)("DATEN"))

            If iBSStr(GetItemID(ptr_DATEN, "NK2_RUND")) = "T" Then
                nako = 2
                nako_oz = False
                Exit Sub
            End If

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
            Exit Sub
        Finally
            If Not LC_cmd3 Is Nothing Then
                LC_cmd3.Dispose()
            End If
        End Try


    End Sub
    Private Sub KABNR310_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Shown as a dialog, the caller disposes the form after ShowDialog returns.
        If Not Me.Modal Then Me.Dispose()
        ' The only place the two connections are closed.
        cnnPGMDBIBS.Close()
        cnnPGMKAIBS.Close()

    End Sub
    Private Sub KABNR310_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub
    Private Sub KABNR310_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout

    End Sub
    ''' <summary>
    ''' Clears the StartMerker flag that L_START sets.
    ''' </summary>
    Private Sub KABNR310_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        If StartMerker = True Then
            StartMerker = False
        End If
    End Sub

    ''' <summary>
    ''' Adds up a Formula 22 outline row by row as trapezoid strips, each ((y1 + y2) × (z1 − z2)) /
    ''' 2 rounded to nako places. The first row gives the start point (W2, W3) and a second point
    ''' (W4, W5). Each later row gives up to two more points, until a point equals the start point.
    ''' The area is then multiplied by W1 × factor, where a zero W1 or factor counts as 1, and
    ''' F22_ME becomes 999. The result is returned through F22_ER, not through _erg. An outline that
    ''' never closes leaves F22_ME at 1, and the next Formula 22 row continues it.
    ''' </summary>
    Public Sub L_F22(ByRef _w1 As Decimal, ByRef _w2 As Decimal, ByRef _w3 As Decimal, ByRef _w4 As Decimal, ByRef _w5 As Decimal, ByRef _fak As Decimal, ByRef _erg As Decimal)

        If _fak = 0 Then
            _fak = 1
        End If

        If _w1 = 0 Then
            _w1 = 1
        End If

        If F22_ME = 0 Then
            F22_YE = iBSDec(_w2)
            F22_ZE = iBSDec(_w3)

            F22_Y1 = _w2
            F22_Z1 = _w3
            F22_Y2 = _w4
            F22_Z2 = _w5

            ' Example: a rectangle 2 wide and 3 high. Row 1 gives (2,3) and (2,0): (2 + 2) × 3 / 2
            ' = 6. Row 2 gives (0,0) and (0,3), each adding 0. Row 3 gives (2,3), the start point,
            ' adding (0 + 2) × 0 / 2 = 0. The outline closes with area 6, and factor 1 leaves it
            ' at 6.
            F22_ER = Math.Round(((F22_Y1 + F22_Y2) * (F22_Z1 - F22_Z2)) / 2, nako, MidpointRounding.AwayFromZero)

            F22_Y1 = F22_Y2
            F22_Z1 = F22_Z2
            F22_ME = 1
        Else

            F22_Y2 = _w2
            F22_Z2 = _w3
            F22_ER = F22_ER + Math.Round(((F22_Y1 + F22_Y2) * (F22_Z1 - F22_Z2)) / 2, nako, MidpointRounding.AwayFromZero)

            If F22_YE = _w2 And F22_ZE = _w3 Then
                ' The scale factor is rounded to three places before it is applied.
                _fak = Math.Round(_w1 * _fak, 3, MidpointRounding.AwayFromZero)
                If _fak <> 0 Then F22_ER = Math.Round(F22_ER * _fak, nako, MidpointRounding.AwayFromZero)
                F22_ME = 999
            Else

                F22_Y1 = F22_Y2
                F22_Z1 = F22_Z2
                F22_Y2 = _w4
                F22_Z2 = _w5
                F22_ER = F22_ER + Math.Round(((F22_Y1 + F22_Y2) * (F22_Z1 - F22_Z2)) / 2, nako, MidpointRounding.AwayFromZero)
                If F22_YE = _w4 And F22_ZE = _w5 Then
                    _fak = Math.Round(_w1 * _fak, 3, MidpointRounding.AwayFromZero)
                    If _fak <> 0 Then F22_ER = Math.Round(F22_ER * _fak, nako, MidpointRounding.AwayFromZero)
                    F22_ME = 999
                Else
                    F22_Y1 = F22_Y2
                    F22_Z1 = F22_Z2
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds a Formula 23 volume between successive stations. The first row of a chain only stores
    ''' its station (W1), the sum W2..W5 and the factor, and returns 0. Each following row returns
    ''' the mean factor × station distance × mean of the two sums, rounded to nako places. Example:
    ''' station 0 with sum 10, then station 20 with sum 14, factors 1: 1 × 20 × 24 / 2 = 240.
    ''' </summary>
    Public Sub L_F23(ByRef _w1 As Decimal, ByRef _w2 As Decimal, ByRef _w3 As Decimal, ByRef _w4 As Decimal, ByRef _w5 As Decimal, ByRef _fak As Decimal, ByRef _erg As Decimal, ByRef _adr As String)

        ' A zero factor takes the previous station's factor inside a chain, otherwise 1.
        If _fak = 0 Then
            If DM23 = 0 Then
                _fak = 1
            Else
                _fak = DFk1
            End If
        End If

        If _fak = 0 Then _fak = 1

        _erg = 0

        If DM23 = 0 Then
            DM23 = 1
            DSt1 = _w1
            DFl1 = _w2 + _w3 + _w4 + _w5
            DFk1 = _fak
        Else
            DSt2 = _w1
            DFl2 = _w2 + _w3 + _w4 + _w5
            DFk2 = _fak

            ' Falling stations are logged, but the row is still computed, with a negative
            ' distance.
            If DSt2 < DSt1 Then
                drPROTO = dtPROTO.NewRow
                drPROTO("TEXT") = G_DROZ & ":Formel '23': Die Stationen sind nicht aufsteigend! Adresse=" & _adr
                dtPROTO.Rows.Add(drPROTO)
                AnzahlFehler += 1
            End If

            _erg = Math.Round(((DFk1 + DFk2) / 2) * ((DSt2 - DSt1) * (DFl2 + DFl1) / 2), nako, MidpointRounding.AwayFromZero)

            DF23 += _erg

            ' The current station becomes the previous one for the next row.
            DSt1 = DSt2
            DFl1 = DFl2
            DFk1 = DFk2

        End If

    End Sub

    ''' <summary>
    ''' Reports whether a sheet is active, by its AKTIV_KZ in KABMEK. As a side effect it sets
    ''' Datum_1619 from the sheet's DATUM_ERF, which L_NR_OZ uses for the amount split. A sheet
    ''' without a KABMEK record returns False before Datum_1619 is touched.
    ''' </summary>
    Private Function Blatt_Aktiv(ByVal _blatt As String) As Boolean

        Dim LC_cmdb As OdbcCommand = New OdbcCommand                                        ' lesen der Blätter
        Try
            With LC_cmdb
                .Connection = cnnPGMKAIBS
                .CommandText = "SELECT * FROM KABMEK " & _
                    "WHERE FIRMA = ? AND PROJEKT = ?  AND BLATT = ?"
                .Parameters.Add("FIRMA", OdbcType.Int).Value = BAR_Global.PR_FIRMA
                .Parameters.Add("PROJEKT", OdbcType.Char).Value = BAR_Global.PROJEKT_NR
                .Parameters.Add("BLATT", OdbcType.Char).Value = _blatt

                .CommandType = CommandType.Text
            End With

            daKABMEK.SelectCommand = LC_cmdb
            dtKABMEK = New DataTable
            daKABMEK.Fill(dtKABMEK)

            If dtKABMEK.Rows.Count = 0 Then                                      'keine Datensätze vorhanden
                Return False
            End If

        Catch ex As Exception
            Dim neueFehlermeldung As New GL.Fehlermeldung(New StackTrace, ex, False)
        Finally
            If Not LC_cmdb Is Nothing Then
                LC_cmdb.Dispose()
            End If
        End Try

        Try
            ' DATUM_ERF is converted as a date, whatever its printed form. If the conversion
            ' fails, Datum_1619 is left empty and the sheet counts to Summe_19.
            Datum_1619 = CDate(dtKABMEK.Rows(0)("DATUM_ERF")).ToString("yyyyMMdd")
        Catch ex As Exception
            Datum_1619 = ""

        End Try

        If iBSBool(dtKABMEK.Rows(0)("AKTIV_KZ")) = True Then
            Return True
        Else
            Return False
        End If

    End Function
End Class
