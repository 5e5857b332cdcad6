' Loads the header rows of table KABRKO for the current company and document type into the grid
' RKANZ, with the query chosen by the text in SUEIN. An empty SUEIN lists every record, the
' keywords "op liste", "um liste", "storno", "monat", "m03", "m06" and "m12" pick fixed filters,
' and any other text runs a substring search. The steps run in order: reset the grid and buttons,
' derive year and BKR from DD_BKR, run one parameterized ODBC query, then either report an empty
' result through ASK or turn each row into a display row of dtRKO. Per row it resolves the tax
' rate through dtGLSL_UST, scales the sum by ust_fak, works out payment figures and days
' outstanding, and reads an e-mail address from FIPERS. The method shares form-level state with
' the rest of the partial class, such as dtKABRKO, dtRKO, OP_Liste, firmenwechsel, TLAktuell,
' ASKText and DollarStatus, and may end by clicking the Excel export button.
Imports System.Data.Odbc
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.UltraWinGrid
Imports GL

Partial Public Class KABRK300
    Inherits CYLARIA.ENTW.iBS.iBSForm

    ''' <summary>
    ''' Fills RKANZ from KABRKO by the current filter. Every early exit (empty result, row error,
    ''' query error) returns with the grid still hidden and unbound. ASK dialogs are built by
    ''' clearing ASKText, writing the T0–T5 texts and B0–B5 buttons with PutItemID, and setting
    ''' DollarStatus to 0, so any value read from DollarStatus afterwards comes from that dialog.
    ''' </summary>
    Private Sub L_RK_LIST()
        Cursor.Current = Cursors.WaitCursor

        ' Grid löschen
        RKANZ.DataSource = Nothing
        ' The grid is shown again only after dtRKO is bound at the end of the method.
        RKANZ.Hide()

        ' Mehrwertsteuersätze ermitteln
        L_HOLE_MW()

        ' Umsatzliste mit Zahlungssummen
        rkanz_mit_summe = True

        ' Buttonfarben initialiseren
        B_ALLES.BackColor = CNormal
        B_OP.BackColor = CNormal
        B_UM.BackColor = CNormal
        B_STORNO.BackColor = CNormal
        B_MOKZ.BackColor = CNormal
        tsb_M03.BackColor = CNormal
        tsb_M06.BackColor = CNormal
        tsb_M12.BackColor = CNormal

        ' Set only when the user picks the export button in the open-items dialog; checked after
        ' the grid is bound so the export works on a filled grid.
        Dim M_XLS As Boolean = False

        ' Year and BKR stay 0 for any DD_TYP other than "R", "A" or "W", and are then used as
        ' filter values in most queries.
        Dim RK_JH As Integer = 0
        Dim RK_BK As Integer = 0

        If DD_TYP.Value = "R" Then
            Dim VG() As String
            ' DD_BKR holds "year.BKR", e.g. "5.2" gives RK_JH = 5 and RK_BK = 2; a value without a
            ' dot leaves VG with a single element.
            VG = DD_BKR.Value.split("."c)
            RK_JH = GL.iBSInt(VG(0))
            RK_BK = GL.iBSInt(VG(1))
        End If

        ' Offers and the "W" type are not split by year or BKR, so the queries match rows stored
        ' with JAHR = 0 and BKR = 0.
        If DD_TYP.Value = "A" Or DD_TYP.Value = "W" Then
            RK_JH = 0
            RK_BK = 0
        End If

        ' Auswahl je nach Suchkriterien
        Dim cmdKTO As New OdbcCommand
        cmdKTO.Parameters.Clear()
        cmdKTO.Connection = cnnPGMKAIBS

        ' Exactly one branch sets CommandText and its parameters; the keywords are compared
        ' exactly, so "OP Liste" with capitals falls through to the text search.
        If SUEIN.Value = "" Then
            ' gesamte Kopfsätze aufbauen--------------------------------------
            B_ALLES.BackColor = Color.LightGreen
            Me.Refresh()
            ' NUMMER is compared as a string; ">= '0'" also returns the default record "0", which
            ' the row loop skips later.
            cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER >= ? ORDER BY NUMMER DESC"
            ' ODBC binds the ? markers by position, so the Add calls must follow the marker order
            ' exactly; the names given to Add are not used for binding, which is why two
            ' parameters both named "KZ" work.
            cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
            cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
            cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
            cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
            cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
        Else

            If SUEIN.Value = "op liste" Then
                ' OP-Liste erstellen----------------------------------------------
                OP_Liste = True
                B_OP.BackColor = Color.LightSeaGreen
                Me.Refresh()

                If tsm_OP_BKR.Checked Then
                    ' Open items: KZ is neither "S" nor "A", and either nothing is paid or the
                    ' paid amount is smaller in absolute value than the invoice sum. ABS lets
                    ' credit notes with negative sums qualify the same way, e.g. RSUMME -50 and
                    ' ZSUMME -20 counts as open. Sorted ascending, unlike the other lists.
                    cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND KZ != ? AND KZ != ? AND (ABS(ZSUMME) < ABS(RSUMME) OR ZSUMME = 0) ORDER BY NUMMER ASC"
                    cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                    cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                    cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
                    cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
                    cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                    cmdKTO.Parameters.Add("KZ", OdbcType.Char).Value = "S"
                    cmdKTO.Parameters.Add("KZ", OdbcType.Char).Value = "A"
                Else
                    ' Without the BKR option the list spans all years and BKRs; for the user name
                    ' "qz" the query adds JAHR > 2000.
                    If AppVar.BENUTZER = "qz" Then
                        cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR > ? AND NUMMER > ? AND KZ != ? AND KZ != ? AND (ABS(ZSUMME) < ABS(RSUMME) OR ZSUMME = 0) ORDER BY NUMMER ASC"
                        cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                        cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                        cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = 2000
                        cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                        cmdKTO.Parameters.Add("KZ", OdbcType.Char).Value = "S"
                        cmdKTO.Parameters.Add("KZ", OdbcType.Char).Value = "A"
                    Else
                        ' No JAHR or BKR filter here, so RK_JH and RK_BK are not parameters and
                        ' rows from several BKRs can appear.
                        cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND NUMMER > ? AND KZ != ? AND KZ != ? AND (ABS(ZSUMME) < ABS(RSUMME) OR ZSUMME = 0) ORDER BY NUMMER ASC"
                        cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                        cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                        cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                        cmdKTO.Parameters.Add("KZ", OdbcType.Char).Value = "S"
                        cmdKTO.Parameters.Add("KZ", OdbcType.Char).Value = "A"
                    End If
                End If

            ElseIf SUEIN.Value = "um liste" Then
                ' um-Liste erstellen (Zahlungen)-----------------------------------
                B_UM.BackColor = Color.LightGreen
                Me.Refresh()
                ' Only rows with a positive paid sum; rows with zero or negative ZSUMME are left
                ' out.
                cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND ZSUMME > 0 ORDER BY NUMMER DESC"
                cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
                cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
                cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
            ElseIf SUEIN.Value = "storno" Then
                ' stornierte Rechnungen------------------------------------------
                B_STORNO.BackColor = Color.LightGreen
                Me.Refresh()
                ' KZ "S" is the flag that the open-items query excludes and that this list
                ' selects.
                cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND KZ = ? ORDER BY NUMMER DESC"
                cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
                cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
                cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmdKTO.Parameters.Add("KZ", OdbcType.Char).Value = "S"
            ElseIf SUEIN.Value = "monat" Then
                ' Monatsrechnungen-------------------------------------------------
                B_MOKZ.BackColor = Color.LightGreen
                Me.Refresh()
                ' Selects rows whose KZ_SAMMEL is "M".
                cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND KZ_SAMMEL = ? ORDER BY NUMMER DESC"
                cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
                cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
                cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmdKTO.Parameters.Add("KZ_SAMMEL", OdbcType.Char).Value = "M"
            ElseIf SUEIN.Value = "m03" Then
                ' 3-monatsrechnungen----------------------------------------------
                tsb_M03.BackColor = Color.LightGreen
                Me.Refresh()
                ' The m03, m06 and m12 lists work the same way, each selecting "T" in its own
                ' column KZ_M03, KZ_M06 or KZ_M12.
                cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND KZ_M03 = ? ORDER BY NUMMER DESC"
                cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
                cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
                cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmdKTO.Parameters.Add("KZ_M03", OdbcType.Char).Value = "T"
            ElseIf SUEIN.Value = "m06" Then
                ' 6-monatsrechnungen----------------------------------------------
                tsb_M06.BackColor = Color.LightGreen
                Me.Refresh()
                cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND KZ_M06 = ? ORDER BY NUMMER DESC"
                cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
                cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
                cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmdKTO.Parameters.Add("KZ_M06", OdbcType.Char).Value = "T"
            ElseIf SUEIN.Value = "m12" Then
                ' 12-monatsrechnungen----------------------------------------------
                tsb_M12.BackColor = Color.LightGreen
                Me.Refresh()
                cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND KZ_M12 = ? ORDER BY NUMMER DESC"
                cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
                cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
                cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"
                cmdKTO.Parameters.Add("KZ_M12", OdbcType.Char).Value = "T"
            Else
                ' Suche per Einsteller--------------------------------------------
                cmdKTO.CommandText = "SELECT * FROM KABRKO WHERE FIRMA = ? AND TYP = ? AND JAHR = ? AND BKR = ? AND NUMMER > ? AND (LOWER(NUMMER) LIKE ? OR LOWER(AG_NAME1) LIKE ? OR LOWER(AG_NAME2) LIKE ? OR LOWER(TEXT_01) LIKE ? OR LOWER(TEXT_07) LIKE ? OR LOWER(TEXT_08) LIKE ?) ORDER BY NUMMER DESC"
                cmdKTO.Parameters.Add("FIRMA", OdbcType.Int).Value = ALF_FNR
                cmdKTO.Parameters.Add("TYP", OdbcType.Char).Value = DD_TYP.Value
                cmdKTO.Parameters.Add("JAHR", OdbcType.Int).Value = RK_JH
                cmdKTO.Parameters.Add("BKR", OdbcType.Int).Value = RK_BK
                cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "0"

                ' The fifth and sixth parameters are both named NUMMER; only their position
                ' matters (">" filter first, LIKE pattern second).
                cmdKTO.Parameters.Add("NUMMER", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmdKTO.Parameters.Add("AG_NAME1", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmdKTO.Parameters.Add("AG_NAME2", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmdKTO.Parameters.Add("TEXT_01", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmdKTO.Parameters.Add("TEXT_07", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
                cmdKTO.Parameters.Add("TEXT_08", OdbcType.Char).Value = "%" & SUEIN.Value & "%"
            End If
        End If

        Try
            cmdKTO.CommandType = CommandType.Text
            ' dtKABRKO is replaced by a new table on every call, so rows from an earlier selection
            ' never carry over.
            daKABRKO.SelectCommand = cmdKTO
            dtKABRKO = New DataTable
            ' A failed query is passed on to the outer handler, so it never ends in the "nothing
            ' found" messages below.
            Try
                daKABRKO.Fill(dtKABRKO)
            Catch e As Exception
                Throw
            End Try

            ' Empty result: a message is chosen by situation and the method exits without touching
            ' the grid.
            If dtKABRKO.Rows.Count = 0 Then
                ' A company change takes priority over every filter: after the message the default
                ' record "0" is set up and shown, and the flag is cleared so the next empty result
                ' gets the normal messages.
                If firmenwechsel Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Rechnung in dieser Firma mit dem aktuell eingestellten Belegkreis gefunden!")
                    PutItemID(ASKText, "T1", "Die Vorgaberechnung '0' wird jetzt angelegt.")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    L_INI_RK()
                    L_ANZ_RK("0")
                    H_RNR.Focus()
                    firmenwechsel = False
                    Exit Sub
                End If
                ' For type "R" each keyword has its own message; every keyword branch clears SUEIN
                ' and clicks B_ALLES, so the click handler runs with an empty search box.
                If DD_TYP.Value = "R" Then
                    If SUEIN.Value = "monat" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es gibt keine Rechnung als Monatsbasis!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Value = ""
                        B_ALLES.PerformClick()
                        H_RNR.Focus()
                    ElseIf SUEIN.Value = "m03" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es gibt keine '3'-Monats Rechnungen in diesem Belegkreis!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Value = ""
                        B_ALLES.PerformClick()
                        H_RNR.Focus()
                    ElseIf SUEIN.Value = "m06" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es gibt keine '6'-Monats Rechnungen in diesem Belegkreis!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Value = ""
                        B_ALLES.PerformClick()
                        H_RNR.Focus()
                    ElseIf SUEIN.Value = "m12" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es gibt keine '12'-Monats Rechnungen in diesem Belegkreis!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Value = ""
                        B_ALLES.PerformClick()
                        H_RNR.Focus()
                    ElseIf SUEIN.Value = "op liste" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es gibt keine Offenen Posten!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Value = ""
                        B_ALLES.PerformClick()
                        H_RNR.Focus()
                    ElseIf SUEIN.Value = "um liste" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es gibt keine Umsätze (bzw. keine erhaltenen Zahlungen)!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Value = ""
                        B_ALLES.PerformClick()
                        H_RNR.Focus()
                    ElseIf SUEIN.Value = "storno" Then
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es gibt keine stornierten Rechnungen in diesem Belegkreis!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        SUEIN.Value = ""
                        B_ALLES.PerformClick()
                        H_RNR.Focus()
                    ElseIf SUEIN.Value = "" Then
                        ' An empty SUEIN with no rows means the company has no records for this
                        ' BKR at all; L_INI_RK is called but, unlike the company-change case,
                        ' L_ANZ_RK("0") is not.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Es ist noch kein Datensatz vorhanden. Die Nummer '0' = Vorgabe wird jetzt angelegt!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        ' #### Rechnungskopf Nr. 0 einrichten ################################
                        L_INI_RK()
                        H_RNR.Focus()
                    Else
                        ' Free-text search with no hits: SUEIN keeps its text so the user can edit
                        ' it.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Keinen Datensatz mit dem Suchbegriff '" & SUEIN.Value & "' gefunden!")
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
                        PutItemID(ASKText, "BI", "!")
                        DollarStatus = 0
                        ASK()
                        H_RNR.Focus()
                    End If
                    ' The "R" branch leaves before the SUEIN.Focus below, so focus stays on H_RNR.
                    Exit Sub
                ElseIf DD_TYP.Value = "A" Then
                    ' For "A", "W" and any other type, a single message per type is shown whatever
                    ' the keyword, and focus moves to SUEIN.
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Kein Angebot mit dem Suchbegriff '" & SUEIN.Value & "' gefunden")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                ElseIf DD_TYP.Value = "W" Then
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Wartesaalrechnung mit dem Suchbegriff '" & SUEIN.Value & "' gefunden")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                Else
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Keine Rechnung mit dem Suchbegriff '" & SUEIN.Value & "' gefunden")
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
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                End If
                SUEIN.Focus()
                Exit Sub
            Else
                ' The count shown is the full query result, before the row limits and before
                ' record "0" is skipped.
                If SUEIN.Value = "op liste" Then
                    ' OP-Liste anfertigen -----------------------------------------
                    ASKText = ""
                    PutItemID(ASKText, "T0", "Es wurden '" & CStr(dtKABRKO.Rows.Count) & "' Offene Posten gefunden.")
                    PutItemID(ASKText, "T1", "")
                    PutItemID(ASKText, "T2", "")
                    PutItemID(ASKText, "T3", "")
                    PutItemID(ASKText, "T4", "")
                    PutItemID(ASKText, "T5", "")
                    PutItemID(ASKText, "B0", "OK")
                    PutItemID(ASKText, "B1", "-->Excel|PDF Übergabe")
                    PutItemID(ASKText, "B2", "")
                    PutItemID(ASKText, "B3", "")
                    PutItemID(ASKText, "B4", "")
                    PutItemID(ASKText, "B5", "")
                    PutItemID(ASKText, "BI", "!")
                    DollarStatus = 0
                    ASK()
                    ' DollarStatus 2 is read here as the second button, the export choice; any
                    ' other result leaves M_XLS False.
                    If DollarStatus = 2 Then
                        M_XLS = True
                    End If
                End If
                ' Keywords are cleared after their query has run, so the row-limit check below
                ' treats every keyword list like the full list, while a free-text search keeps
                ' SUEIN and gets no cap.
                If SUEIN.Value = "op liste" Then
                    SUEIN.Value = ""
                End If
                If SUEIN.Value = "um liste" Then
                    SUEIN.Value = ""
                End If
                If SUEIN.Value = "storno" Then
                    SUEIN.Value = ""
                End If
                If SUEIN.Value = "monat" Then
                    SUEIN.Value = ""
                End If
                If SUEIN.Value = "m03" Then
                    SUEIN.Value = ""
                End If
                If SUEIN.Value = "m06" Then
                    SUEIN.Value = ""
                End If
                If SUEIN.Value = "m12" Then
                    SUEIN.Value = ""
                End If
                ' TLAktuell keeps the uncapped row count, while L_ANZAHL is used for the progress
                ' display, e.g. 2500 rows with tsm_100 checked gives TLAktuell 2500 and L_ANZAHL
                ' 100.
                Dim L_ANZAHL As Integer = dtKABRKO.Rows.Count
                TLAktuell = dtKABRKO.Rows.Count
                If SUEIN.Value = "" Then
                    If tsm_100.Checked Then
                        If L_ANZAHL > 100 Then L_ANZAHL = 100
                    End If
                    If tsm_1000.Checked Then
                        If L_ANZAHL > 1000 Then L_ANZAHL = 1000
                    End If
                End If
                ' The progress bar is started with the capped count; UPB.PerformStep below
                ' advances it once per row processed.
                L_PB_ANZ("EIN", L_ANZAHL)
                ' dtRKO is built new on every call; the column order here must match the value
                ' order in the Rows.Add call below.
                dtRKO = New DataTable
                dtRKO.Columns.Add("DRUK", GetType(String))
                dtRKO.Columns.Add("RENR", GetType(String))
                dtRKO.Columns.Add("AG01", GetType(String))
                dtRKO.Columns.Add("TE01", GetType(String))
                dtRKO.Columns.Add("TE07", GetType(String))
                dtRKO.Columns.Add("TE08", GetType(String))
                dtRKO.Columns.Add("RSUM", GetType(String))
                dtRKO.Columns.Add("RDAT", GetType(String))
                dtRKO.Columns.Add("ZSUM", GetType(String))
                dtRKO.Columns.Add("ZDAT", GetType(String))
                ' RSUN, ZSUN and RDAN hold the same amounts and date as RSUM, ZSUM and RDAT, but
                ' typed as Decimal and Date rather than formatted text.
                dtRKO.Columns.Add("RSUN", GetType(Decimal))
                dtRKO.Columns.Add("ZSUN", GetType(Decimal))
                dtRKO.Columns.Add("RDAN", GetType(Date))
                dtRKO.Columns.Add("JAHR", GetType(Integer))
                dtRKO.Columns.Add("BKR_", GetType(Integer))
                dtRKO.Columns.Add("TAGE", GetType(Integer))
                dtRKO.Columns.Add("KZ__", GetType(String))
                dtRKO.Columns.Add("BKRA", GetType(String))
                dtRKO.Columns.Add("ZB__", GetType(String))
                dtRKO.Columns.Add("RNET", GetType(String))
                dtRKO.Columns.Add("KD__", GetType(String))
                ' MARK starts False on every row.
                dtRKO.Columns.Add("MARK", GetType(Boolean))
                dtRKO.Columns.Add("MAIL", GetType(String))
                dtRKO.Columns.Add("UST_", GetType(String))
                dtRKO.Columns.Add("KOST", GetType(String))
                dtRKO.Columns.Add("PRNR", GetType(String))
                dtRKO.Columns.Add("NL__", GetType(String))
                Dim LUF_NR As String
                Dim LAG_Name1 As String
                Dim LTEXT_1 As String
                Dim LTEXT_7 As String
                Dim LTEXT_8 As String
                Dim LJAHR As String
                Dim LZB As String = ""
                Dim LZBED As String
                Dim LZBDAT As String = ""
                Dim LZBDAT1 As Date
                Dim L_RDAT1 As Date
                Dim NETTO_SUMME As String = ""
                Dim Z_SUMME As String
                Dim RSUM_UST As Decimal
                Dim R_SUMM As Decimal
                Dim ZZ_SUMM As Decimal
                Dim ZZ_SUMME As Decimal
                Dim APR_SUMM As String
                Dim LPR_TAGE As Integer = 0
                Dim LMA_MAIL As String = ""      ' MailAdresse holen
                Dim LKD As Integer = 0
                Dim FAELL_KZ As String
                Dim ProjNr As String
                ' LPROZ is overwritten for every row, so the Mwst_Satz start value is only held
                ' until the first row is read.
                Dim LPROZ As Integer = Mwst_Satz
                Dim LPRZ As String
                Call L_HOLE_MW()
                ' es wurde etwas gefunden -> gesamte Tabelle aufbauen ---------
                Dim ix As Integer = 0
                ' The loop runs over the uncapped row set; the row limits are enforced only by the
                ' checks further down.
                For i As Integer = 0 To dtKABRKO.Rows.Count - 1
                    ' The default record "0" is never shown; it is skipped before the progress
                    ' step, so it does not advance the bar.
                    If GL.iBSStr(dtKABRKO.Rows(i)("NUMMER")).Trim = "0" Then Continue For

                    FAELL_KZ = GL.iBSStr(dtKABRKO.Rows(i)("KZ")).Trim
                    Dim RKO_NR As String = GL.iBSStr(dtKABRKO.Rows(i)("NUMMER")).Trim
                    UPB.PerformStep()
                    ' L_HOLE_UFAK is called with the row's USTNR before ust_fak is used in the sum
                    ' calculation below.
                    Call L_HOLE_UFAK(GL.iBSInt(dtKABRKO.Rows(i)("USTNR")))
                    LPROZ = GL.iBSInt(dtKABRKO.Rows(i)("USTNR"))
                    Try
                        ' Maps the USTNR key to its rate: e.g. USTNR 1 with a dtGLSL_UST row
                        ' SL_UST = 1 and SATZ 19 gives LPROZ 19. If no row matches, LPROZ keeps
                        ' the raw USTNR value.
                        For ixt As Integer = 0 To dtGLSL_UST.Rows.Count - 1
                            If GL.iBSInt(dtGLSL_UST.Rows(ixt)("SL_UST")) = LPROZ Then
                                LPROZ = CInt(GL.iBSDec(dtGLSL_UST.Rows(ixt)("SATZ")).ToString("##0.00"))
                                Exit For
                            End If
                        Next

                    Catch ex As Exception
                        ' If the lookup throws, the raw USTNR number is used as the rate.
                        LPROZ = GL.iBSInt(dtKABRKO.Rows(i)("USTNR"))
                    End Try
                    ' Every 100 rows the status text is refreshed, and only there are the row
                    ' limits checked. With the 100 limit the loop stops at i = 100, with the 1000
                    ' limit at i = 1000.
                    ix = i Mod 100
                    If ix = 0 And i > 0 Then
                        iBS_SetStatusText("Einlesen der Rechnungen... ['" & CStr(i) & "' von'" & CStr(L_ANZAHL) & "'] aktiv...")
                        Me.Refresh()
                        ' These checks do not look at SUEIN, so a free-text search is cut at the
                        ' same limits even though its L_ANZAHL was not capped.
                        If tsm_100.Checked = True And i >= 100 Then Exit For
                        If tsm_1000.Checked = True And i >= 1000 Then Exit For
                    End If

                    LUF_NR = GL.iBSStr(dtKABRKO.Rows(i)("NUMMER")).Trim
                    LAG_Name1 = GL.iBSStr(dtKABRKO.Rows(i)("AG_NAME1")).Trim
                    LTEXT_1 = GL.iBSStr(dtKABRKO.Rows(i)("TEXT_01")).Trim
                    LTEXT_7 = GL.iBSStr(dtKABRKO.Rows(i)("TEXT_07")).Trim
                    LTEXT_8 = GL.iBSStr(dtKABRKO.Rows(i)("TEXT_08")).Trim

                    ' rs is the stored net amount; pr is read here but is not used in the
                    ' calculation below.
                    Dim rs As Decimal = GL.iBSDec(dtKABRKO.Rows(i)("RSUMME"))
                    Dim pr As Decimal = GL.iBSDec(dtKABRKO.Rows(i)("ZUSCHLAG_PR"))
                    ' ## Rechnungssumme und MwSt errechnen ########################
                    Try
                        ' Sum times ust_fak, rounded to two places with halves away from zero;
                        ' e.g. rs 100 with a factor of 1.19 gives 119.00. If this throws, RSUM_UST
                        ' keeps its value from the previous row.
                        RSUM_UST = System.Math.Round(rs * ust_fak, 2, MidpointRounding.AwayFromZero)
                    Catch ex As Exception
                    End Try
                    ' The net amount goes only into the RNET text column.
                    NETTO_SUMME = rs.ToString("###,###,##0.00")
                    LKD = GL.iBSInt(dtKABRKO.Rows(i)("KD"))

                    ' For ART "G" a positive result is turned negative, e.g. 119.00 becomes
                    ' -119.00; an already negative value is left as it is.
                    If GL.iBSStr(dtKABRKO.Rows(i)("ART")).Trim = "G" And RSUM_UST > 0 Then
                        RSUM_UST = RSUM_UST * -1
                    End If

                    Z_SUMME = RSUM_UST.ToString("###,###,##0.00")
                    R_SUMM = RSUM_UST

                    ' The paid amount rounded to two places; multiplying by 1 leaves the value
                    ' unchanged.
                    ZZ_SUMM = System.Math.Round(GL.iBSDec(dtKABRKO.Rows(i)("ZSUMME")) * 1, 2, MidpointRounding.AwayFromZero)
                    APR_SUMM = ZZ_SUMM.ToString("###,###,##0.00")
                    ZZ_SUMME = ZZ_SUMM

                    ' When paid equals the computed sum, the rounded value is used; otherwise
                    ' ZSUMME is taken as stored. E.g. RSUM_UST 119.00 and ZSUMME 50.004 gives
                    ' ZZ_SUMME 50.004, shown formatted to two places.
                    If RSUM_UST = ZZ_SUMM Then
                        APR_SUMM = ZZ_SUMM.ToString("###,###,##0.00")
                        ZZ_SUMME = ZZ_SUMM
                    Else

                        APR_SUMM = GL.iBSDec(dtKABRKO.Rows(i)("ZSUMME")).ToString("###,###,##0.00")
                        ZZ_SUMME = GL.iBSDec(dtKABRKO.Rows(i)("ZSUMME"))

                    End If
                    ' Nothing paid is shown as an empty ZSUM cell rather than 0.00.
                    If ZZ_SUMME = 0 Then APR_SUMM = ""
                    ' ## Datumsberechnungen ########################################
                    Try
                        Try
                            ' The invoice date is stored twice: as text for the RDAT column and as
                            ' a Date for RDAN. If conversion fails, both keep the previous row's
                            ' values.
                            LZBDAT = GL.iBSDate(dtKABRKO.Rows(i)("RDATUM")).Date
                            L_RDAT1 = GL.iBSDate(dtKABRKO.Rows(i)("RDATUM")).Date
                        Catch ex1 As Exception
                        End Try
                    Finally

                    End Try
                    Try
                        Try
                            ' LZB is a String, so the payment date is stored in its text form; the
                            ' same value as a Date goes to LZBDAT1.
                            LZB = GL.iBSDate(dtKABRKO.Rows(i)("ZDATUM")).Date
                            LZBDAT1 = GL.iBSDate(dtKABRKO.Rows(i)("ZDATUM")).Date
                        Catch ex As Exception
                        End Try
                    Finally

                    End Try
                    ' A payment date whose text starts with "00:" is a time with no date part, and
                    ' counts as no payment date.
                    If LZB.Substring(0, 3) = "00:" Then LZB = ""
                    ' Days outstanding: from the invoice date to today if unpaid, or to the
                    ' payment date if paid. E.g. an unpaid invoice dated ten days ago gives 10.
                    If LZB = "" Then
                        LPR_TAGE = DateDiff(DateInterval.Day, GL.iBSDate(dtKABRKO.Rows(i)("RDATUM")), Date.Today)
                    Else
                        LPR_TAGE = DateDiff(DateInterval.Day, GL.iBSDate(dtKABRKO.Rows(i)("RDATUM")), GL.iBSDate(dtKABRKO.Rows(i)("ZDATUM")))
                    End If
                    ' BKRA shows the row's own JAHR.BKR, while the JAHR and BKR_ columns get the
                    ' selection values RK_JH and RK_BK; in the all-years open-items list only BKRA
                    ' shows where a row comes from.
                    LJAHR = GL.iBSStr(dtKABRKO.Rows(i)("JAHR")).Trim & "." & GL.iBSStr(dtKABRKO.Rows(i)("BKR")).Trim
                    LZBED = GL.iBSStr(dtKABRKO.Rows(i)("ZB")).Trim

                    LMA_MAIL = ""
                    ' The e-mail lookup runs only for rows with a customer number above 0;
                    ' otherwise MAIL stays empty.
                    If GL.iBSInt(dtKABRKO.Rows(i)("KD")) > 0 Then
                        Dim cmdFIPERS As New OdbcCommand
                        cmdFIPERS.Parameters.Clear()
                        Try

                            'MAIL-Adresse ----------------------------------------------------------
                            cmdFIPERS.Connection = cnnPGMDBIBS
                            ' Uses the second connection cnnPGMDBIBS and AppVar.FIRMA, not ALF_FNR
                            ' as the header query does, with account type "D" and the row's KD as
                            ' account.
                            cmdFIPERS.CommandText = "SELECT * FROM FIPERS WHERE FIRMA = ? AND KTOA = ? AND KTO = ?"
                            cmdFIPERS.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
                            cmdFIPERS.Parameters.Add("KTOA", OdbcType.Char).Value = "D"
                            cmdFIPERS.Parameters.Add("KTO", OdbcType.Int).Value = GL.iBSInt(dtKABRKO.Rows(i)("KD"))
                            cmdFIPERS.CommandType = CommandType.Text
                            daFIPERS1.SelectCommand = cmdFIPERS
                            ' The shared table is cleared before each fill so a previous
                            ' customer's address cannot be used; only the first matching row is
                            ' read.
                            dtFIPERS1.Clear()
                            daFIPERS1.Fill(dtFIPERS1)
                            If dtFIPERS1.Rows.Count > 0 Then
                                LMA_MAIL = GL.iBSStr(dtFIPERS1.Rows(0)("FAKT_E_MAIL")).Trim
                            End If

                        Catch ex As Exception
                        Finally
                            ' Errors in the lookup are swallowed and leave MAIL empty; the command
                            ' is disposed in every case.
                            If Not cmdFIPERS Is Nothing Then cmdFIPERS.Dispose()
                        End Try
                    End If
                    Dim POST_KOST As String = GL.iBSStr(dtKABRKO.Rows(i)("KOST")).Trim
                    ProjNr = GL.iBSStr(dtKABRKO.Rows(i)("PROJEKT")).Trim
                    Try
                        ' The ZUSCHLAG_PR percentage goes into the NL__ column as text with two
                        ' decimals.
                        LPRZ = GL.iBSDec(dtKABRKO.Rows(i)("ZUSCHLAG_PR")).ToString("##0.00")
                    Catch ex As Exception
                    End Try
                    ' ## Hinzufügen in die Datentabelle ###########################
                    Try
                        ' Adds 27 values in the column order defined above; MARK is always False
                        ' here and the integer LKD lands in the text column KD__.
                        dtRKO.Rows.Add(New Object() {"", LUF_NR, LAG_Name1, LTEXT_1, LTEXT_7, LTEXT_8, Z_SUMME, LZBDAT, APR_SUMM, LZB, R_SUMM, ZZ_SUMME, L_RDAT1, RK_JH, RK_BK, LPR_TAGE, FAELL_KZ, LJAHR, LZBED, NETTO_SUMME, LKD, False, LMA_MAIL, LPROZ.ToString("##0.00"), POST_KOST, ProjNr, LPRZ})
                    Catch ex As Exception
                        ' A failure to add a row is treated as fatal: after the error dialog
                        ' L_ENDE is called and the method exits before the grid is bound.
                        ASKText = ""
                        PutItemID(ASKText, "T0", "Kann die Rechnungskopftabelle nicht aufbauen! [Programmende]")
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
                        PutItemID(ASKText, "BI", "E")
                        DollarStatus = 0
                        ASK()
                        L_ENDE()
                        Exit Sub
                    End Try
                Next
                ' MWANZ is hidden so the filled RKANZ is shown on its own.
                MWANZ.Hide()
                RKANZ.DataSource = dtRKO
                RKANZ.Show()
            End If

        Catch ex As Exception
            ' Query or processing errors are reported through GL.Fehlermeldung with the current
            ' stack; the early exit skips the cursor reset and the progress-bar shutdown below.
            Dim fm As New GL.Fehlermeldung(New System.Diagnostics.StackTrace, ex, False, "")
            Exit Sub
        Finally
            ' Runs on every path, including the early Exit Sub branches inside the Try.
            If Not cmdKTO Is Nothing Then cmdKTO.Dispose()
        End Try
        Cursor.Current = Cursors.Arrow

        ' Turns the progress display off after a normal run.
        L_PB_ANZ("AUS", 0)
        ' The export runs only after the grid is bound and shown, so it sees the finished list.
        If M_XLS = True Then
            B_Excel.PerformClick()
        End If


    End Sub

End Class
