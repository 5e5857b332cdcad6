' Assigns the next document number from a Belegkreis and loads a project's FIBUCH bookings into
' two grids. F3_Click splits the selected Belegkreis into year and range number and checks the
' range's BEREICH. It then gets a number through L_NR_HOCH, which only reads KASBKR. L_NR_UP is
' the counterpart that writes a used number back, and it never lowers the stored counter.
' L_HOLE_FB queries FIBUCH for the project's cost center, narrowed by Gewerk when one is set, and
' splits the rows by KZ_S_H into the two grids. The methods share form-level tables and adapters
' (dtKASBKR, daKASBKR, dtFIBUCH, dtFIA, dtFIF) and report status through DollarStatus, which
' L_NR_HOCH sets to -1 on failure and F3_Click checks.
Imports iBS.SQL.SQLTools
Imports iBS.DAO
Imports iBS.DAO.DAOTools
Imports GL
Imports GL.GLModule
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data
Imports System.Data.Odbc
Imports GL.UFModule
Imports GL.DBZugriff

Partial Public Class KAL350
    Inherits CYLARIA.ENTW.iBS.iBSForm

    Private Sub F3_Click(sender As Object, e As EventArgs) Handles F3.Click
        '--------------------------------------------------------------------------------------------------------------------------------
        '--> Nummernvergabe INT und EXT
        '--------------------------------------------------------------------------------------------------------------------------------

        Dim BKR As String() = (DD_BKR.Value).split(CChar("."))
        Dim BKR_Jahr As Integer = iBSInt(BKR(0))
        Dim BKR_ As Integer = iBSInt(BKR(1))

        Dim NR_VON As Integer   'Kreisuntergrenze
        Dim NR_BIS As Integer   'Kreisobergrenze
        Dim HRNR As Integer = 0   'nächste Nummer
        'Nummer vom Belegkreis holen
        Call L_LESE_BK()
        ' Only ranges whose trimmed BEREICH is "B" or "M" get a number; any other value, including
        ' empty, shows the message below and leaves H_BNR unchanged. VB's Or evaluates both
        ' comparisons.
        If iBSStr(dtKASBKR.Rows(0).Item("BEREICH")).Trim = "B" Or
            iBSStr(dtKASBKR.Rows(0).Item("BEREICH")).Trim = "M" Then
            ' HRNR is filled ByRef with the next number, but the counter in KASBKR stays unchanged
            ' until L_NR_UP is called with the number that was used.
            Call L_NR_HOCH(HRNR, BKR_Jahr, BKR_)
            ' L_NR_HOCH returns -1 when the range row is missing or the query throws; H_BNR then
            ' keeps its previous value.
            If DollarStatus < 0 Then
                Exit Sub
            End If
            H_BNR.Value = HRNR
        Else
            ASKText = "iasdnjqnwe"
            ' The message is passed to PutItemID as keyed items (T0–T5 text lines, B0–B5 buttons,
            ' BI) and then shown by ASK(); here only T0 and the OK button carry content.
            PutItemID(ASKText, "T0", "Im angezeigten Belegkreis ist für die Mengenermittlung keine Aktivierung vorhanden!")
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
            ' DollarStatus is reset to 0 before ASK(), so this branch does not leave the -1
            ' failure status that L_NR_HOCH uses.
            DollarStatus = 0
            ASK()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reads the KASBKR row for AppVar.FIRMA, _jahr and _bkr_ into dtKASBKR and returns the stored
    ''' counter plus one in _hrnr. It writes nothing back, so two calls without L_NR_UP in between
    ''' return the same number. _jahr and _bkr_ are ByRef but are not changed. On a missing row or
    ''' an exception, DollarStatus is -1 and _hrnr is left as it was passed in.
    ''' </summary>
    Public Sub L_NR_HOCH(ByRef _hrnr As Integer, ByRef _jahr As Integer, ByRef _bkr_ As Integer)
        'Lesen Nummernkreis mit hochzählen
        '--------------------------------------------------------------------------------------------------------------------------------
        DollarStatus = 0

        Dim AccessCBKR As New OdbcCommand
        Try
            AccessCBKR.Connection = cnnPGMKAIBS
            AccessCBKR.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
            AccessCBKR.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            AccessCBKR.Parameters.Add("JAHR", OdbcType.Int).Value = _jahr
            AccessCBKR.Parameters.Add("BKR", OdbcType.Int).Value = _bkr_
            AccessCBKR.CommandType = System.Data.CommandType.Text
            ' dtKASBKR is replaced by a fresh table on each call, so afterwards it holds only the
            ' row for this range.
            daKASBKR.SelectCommand = AccessCBKR
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)

            ' A missing range is shown to the user and returned as -1. The status is set only
            ' after ASK(), so the caller receives -1.
            If dtKASBKR.Rows.Count = 0 Then
                'Kein GB vorhanden
                ASKText = ""
                PutItemID(ASKText, "T0", "Der Belegkreis '" & _jahr & "." & _bkr_ & "' ist nicht vorhanden!")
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
                DollarStatus = -1
                Exit Sub
            End If

        Catch ex As Exception
            ' The exception goes to Fehlermeldung together with the current stack trace, and the
            ' method returns -1 without computing a number.
            Dim st As StackTrace = New StackTrace()
            Dim Meld As New Fehlermeldung(st, ex, False)
            DollarStatus = -1
            Exit Sub
        Finally
            ' The Finally also runs for the Exit Sub inside the Try, so the command is disposed on
            ' each path out of this block.
            If AccessCBKR IsNot Nothing Then
                AccessCBKR.Dispose()
            End If
        End Try


        ' A non-zero RNR15 takes precedence over RNR. For example, RNR15 0 and RNR 41 give 42,
        ' while RNR15 150000 gives 150001 whatever RNR holds.
        If iBSLng(dtKASBKR.Rows(0).Item("RNR15")) = 0 Then
            _hrnr = iBSInt(dtKASBKR.Rows(0).Item("RNR")) + 1
        Else
            _hrnr = iBSLng(dtKASBKR.Rows(0).Item("RNR15")) + 1
        End If


        Dim NR_VON As Integer = iBSInt(dtKASBKR.Rows(0).Item("RNR_VON"))
        Dim NR_BIS As Integer = iBSInt(dtKASBKR.Rows(0).Item("RNR_BIS"))
    End Sub

    ''' <summary>
    ''' Writes a used number back into the KASBKR counter of the given range. It rereads the row and
    ''' picks the same column that L_NR_HOCH reads: RNR15 when non-zero, otherwise RNR. It stores
    ''' _hrnr only if the stored value is not greater. For example, stored 45 with _hrnr 42 leaves
    ''' the row untouched, while _hrnr 46 stores 46. A missing row or an error leaves DollarStatus
    ''' as it is; errors are only passed to Fehlermeldung.
    ''' </summary>
    Public Sub L_NR_UP(ByVal _hrnr As Integer, ByVal _jahr As Integer, ByVal _bkr_ As Integer)
        ' A zero number means none was drawn, so nothing is written.
        If _hrnr = 0 Then Exit Sub

        'Lesen Nummernkreis und hochzählen
        '--------------------------------------------------------------------------------------------------------------------------
        Dim AccessCBKR As New OdbcCommand
        Try
            AccessCBKR.Connection = cnnPGMKAIBS
            AccessCBKR.CommandText = "SELECT * FROM KASBKR WHERE FIRMA = ? AND JAHR = ? AND BKR = ?"
            AccessCBKR.Parameters.Add("FIRMA", OdbcType.Int).Value = AppVar.FIRMA
            AccessCBKR.Parameters.Add("JAHR", OdbcType.Int).Value = _jahr
            AccessCBKR.Parameters.Add("BKR", OdbcType.Int).Value = _bkr_
            AccessCBKR.CommandType = System.Data.CommandType.Text
            daKASBKR.SelectCommand = AccessCBKR
            dtKASBKR = New DataTable
            daKASBKR.Fill(dtKASBKR)

            If dtKASBKR.Rows.Count > 0 Then
                If iBSLng(dtKASBKR.Rows(0).Item("RNR15")) <> 0 Then
                    ' An equal value passes this check, so the row is still written and BENUTZER
                    ' is cleared.
                    If iBSLng(dtKASBKR.Rows(0).Item("RNR15")) > _hrnr Then
                        Exit Sub
                    End If
                    dtKASBKR.Rows(0).Item("RNR15") = _hrnr
                Else
                    If iBSInt(dtKASBKR.Rows(0).Item("RNR")) > _hrnr Then
                        Exit Sub
                    End If

                    dtKASBKR.Rows(0).Item("RNR") = _hrnr
                End If
                ' BENUTZER is emptied in the same row write as the counter.
                dtKASBKR.Rows(0).Item("BENUTZER") = ""
                Try
                    ' The modified row is sent back through daKASBKR. A failure here is reported,
                    ' and the method then still reaches the Finally that disposes the command.
                    daKASBKR.Update(dtKASBKR)
                Catch ex As Exception
                    Dim st As StackTrace = New StackTrace()
                    Dim Meld As New Fehlermeldung(st, ex, False)
                End Try
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim Meld As New Fehlermeldung(st, ex, False)
        Finally
            If AccessCBKR IsNot Nothing Then
                AccessCBKR.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the FIBUCH payments for the project in dtKABPRO.Rows(0) and shows them in FBANZ and
    ''' FFANZ inside GB_FIBUCH. KDNR and KOSTENSTELLE must both be non-zero. Only the firm,
    ''' KOSTENSTELLE and, when present, GEWERK filter the query; KDNR appears only in messages and
    ''' the title. Each early exit shows a message and leaves the grids as they were.
    ''' </summary>
    Private Sub L_HOLE_FB()
        '--------------------------------------------------------------------------------------------------------------------------------
        '--> FIBUCH zum Kostenträger laden
        '--------------------------------------------------------------------------------------------------------------------------------
        iBS_SetStatusText("Lesen der FIBUCH [Kto: " & iBSInt(dtKABPRO.Rows(0).Item("KDNR")) & " • Kst: " & iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE")) & "] aktiv...")
        Refresh()

        DollarStatus = 0
        ' The wait cursor is set here and is not reset within this method.
        Cursor.Current = Cursors.WaitCursor

        If iBSInt(dtKABPRO.Rows(0).Item("KDNR")) = 0 Then
            ASKText = "In den Auftragsdaten des Projektes fehlt die Kundennummer!"
            PutItemID(ASKText, "T0", "In den Auftragsdaten des Projektes fehlt die Kundennummer!")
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
        End If

        If iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE")) = 0 Then
            ASKText = "In den Auftragsdaten des Projektes fehlt die Kostenstelle!"
            PutItemID(ASKText, "T0", "In den Auftragsdaten des Projektes fehlt die Kostenstelle!")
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
        End If

        Dim AccessCFIB As New OdbcCommand
        Dim KOSTENTRAEGER As String   'FK
        Dim ANF_NR As String          'Aufnummer
        Dim ANZ_NR As String          'Anzvnummer
        Dim GEWERK As String          'Gewerknummer
        Dim BUCHID As String          'Nummer der Buchung
        Dim ANZ_EU As String          'Bruttobetrag  '"###,###,##0.00"
        Dim UST_EU As String          'Umsatzsteuerbetrag  '"###,###,##0.00"
        Dim SL_UST As String          'Umsatzsteuerschlüssel
        Dim SKO_EU As String          'Skontobetrag  '"###,###,##0.00"
        Dim BEL_NR As String          'Belegnummer
        Dim BEL_DA As String          'Belegdatum  '"d"
        Dim SOL_KZ As String          'SolennKZ
        Dim MARK__ As Boolean = True

        Try
            ' GEW_NR is read from the keyed DATEN field of dtKABPRZ.Rows(0). When it is blank, the
            ' query covers every Gewerk of the cost center; otherwise it adds GEWERK = ?.
            If iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "GEW_NR")).Trim = "" Then
                'nur ANF_NR und ANZ_NR abfragen
                Try
                    AccessCFIB.Connection = cnnPGMDBIBS
                    ' Loads only bookings with SA 'D' or 'DA', KZ_ANZV_E false and ANF_NR above 0,
                    ' sorted by ANF_NR and then ANZ_NR, which is the order the grids show. ODBC
                    ' parameters are positional, so they must be added in the order of the ?
                    ' placeholders: FIRMA, KOSTENSTELLE, KZ_ANZV_E, ANF_NR.
                    AccessCFIB.CommandText = "SELECT * FROM FIBUCH " _
                                             & " WHERE FIRMA = ? AND KOSTENSTELLE = ? AND SA IN ('D','DA') AND KZ_ANZV_E = ? AND ANF_NR > ?" _
                                             & " ORDER BY ANF_NR ASC, ANZ_NR ASC"
                    Dim FIRMA As Integer = AppVar.FIRMA
                    ' A positive number in tsm_BD_FA_EIN overrides AppVar.FIRMA; any text that
                    ' iBSInt turns into 0 or less keeps the application firm.
                    If iBSInt(tsm_BD_FA_EIN.Text) > 0 Then
                        FIRMA = iBSInt(tsm_BD_FA_EIN.Text)
                    End If
                    AccessCFIB.Parameters.Add("FIRMA", OdbcType.Int).Value = FIRMA
                    AccessCFIB.Parameters.Add("KOSTENSTELLE", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE"))
                    Call MacheCmdParameterBool(AccessCFIB, "KZ_ANZV_E", False)
                    AccessCFIB.Parameters.Add("ANF_NR", OdbcType.Int).Value = 0
                    AccessCFIB.CommandType = System.Data.CommandType.Text
                    daFIBUCH.SelectCommand = AccessCFIB
                    dtFIBUCH = New DataTable
                    daFIBUCH.Fill(dtFIBUCH)

                    'Wenn keine Daten vorhanden sind -> Abbruch
                    If dtFIBUCH.Rows.Count = 0 Then
                        ' Firm, customer number and cost center are listed so the user can see
                        ' which filter found nothing.
                        ASKText = "Keine Zahlungen in der 'FIBUCH' gefunden!"
                        PutItemID(ASKText, "T0", "Keine Zahlungen in der 'FIBUCH' gefunden!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Firma: " & FIRMA)
                        PutItemID(ASKText, "T3", "Kundennummer: " & iBSInt(dtKABPRO.Rows(0).Item("KDNR")))
                        PutItemID(ASKText, "T4", "Kostenstelle: " & iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE")))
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
                    ' An error in this query is reported but not returned. Execution continues to
                    ' the table building below, using whatever dtFIBUCH holds at that point.
                    Dim st As StackTrace = New StackTrace()
                    Dim Meld As New Fehlermeldung(st, ex, False)
                Finally
                    If AccessCFIB IsNot Nothing Then
                        AccessCFIB.Dispose()
                    End If
                End Try
            Else
                'GEW_NR abfragen mit abfragen
                Try
                    AccessCFIB.Connection = cnnPGMDBIBS
                    AccessCFIB.CommandText = "SELECT * FROM FIBUCH " _
                                             & " WHERE FIRMA = ? AND KOSTENSTELLE = ? AND GEWERK = ? AND SA IN ('D','DA') AND KZ_ANZV_E = ? AND ANF_NR > ?" _
                                             & " ORDER BY ANF_NR ASC, ANZ_NR ASC"
                    Dim FIRMA As Integer = AppVar.FIRMA
                    If iBSInt(tsm_BD_FA_EIN.Text) > 0 Then
                        FIRMA = iBSInt(tsm_BD_FA_EIN.Text)
                    End If
                    AccessCFIB.Parameters.Add("FIRMA", OdbcType.Int).Value = FIRMA
                    AccessCFIB.Parameters.Add("KOSTENSTELLE", OdbcType.Int).Value = iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE"))
                    ' GEWERK is added third to match its placeholder. GEW_NR is converted with
                    ' iBSInt for the filter, while the message below shows it as trimmed text.
                    AccessCFIB.Parameters.Add("GEWERK", OdbcType.Int).Value = iBSInt(UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "GEW_NR"))
                    Call MacheCmdParameterBool(AccessCFIB, "KZ_ANZV_E", False)
                    AccessCFIB.Parameters.Add("ANF_NR", OdbcType.Int).Value = 0
                    AccessCFIB.CommandType = System.Data.CommandType.Text
                    daFIBUCH.SelectCommand = AccessCFIB
                    dtFIBUCH = New DataTable
                    daFIBUCH.Fill(dtFIBUCH)

                    'Wenn keine Daten vorhanden sind -> Abbruch
                    If dtFIBUCH.Rows.Count = 0 Then
                        ASKText = "Keine Zahlungen in der 'FIBUCH' gefunden!"
                        PutItemID(ASKText, "T0", "Keine Zahlungen in der 'FIBUCH' gefunden!")
                        PutItemID(ASKText, "T1", "")
                        PutItemID(ASKText, "T2", "Firma: " & FIRMA)
                        PutItemID(ASKText, "T3", "Kundennummer: " & iBSInt(dtKABPRO.Rows(0).Item("KDNR")))
                        PutItemID(ASKText, "T4", "Kostenstelle: " & iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE")))
                        PutItemID(ASKText, "T5", "Gewerk: " & iBSStr(UFModule.GetItemID(dtKABPRZ.Rows(0).Item("DATEN"), "GEW_NR")).Trim)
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
                    Dim st As StackTrace = New StackTrace()
                    Dim Meld As New Fehlermeldung(st, ex, False)
                Finally
                    If AccessCFIB IsNot Nothing Then
                        AccessCFIB.Dispose()
                    End If
                End Try
            End If

        Catch ex As Exception
            ' Reached only by errors outside the inner Try blocks, such as reading GEW_NR from
            ' dtKABPRZ. Afterwards the method stops without building the grids.
            ASKText = "Fehler beim Lesen aus 'FIBUCH' der Gewerkenummer!"
            PutItemID(ASKText, "T0", "Fehler beim Lesen aus 'FIBUCH' der Gewerkenummer!")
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

        'Datentabelle für Anforderung erzeugen
        dtFIA = New DataTable
        dtFIA.Columns.Clear()

        ' Every column except MARK__ is a string, so amounts and dates are stored already
        ' formatted for display.
        dtFIA.Columns.Add("ANF_NR", GetType(System.String))
        dtFIA.Columns.Add("ANZ_NR", GetType(System.String))
        dtFIA.Columns.Add("GEW_NR", GetType(System.String))
        dtFIA.Columns.Add("ANZ_EU", GetType(System.String))
        dtFIA.Columns.Add("UST_EU", GetType(System.String))
        dtFIA.Columns.Add("UST_SL", GetType(System.String))
        dtFIA.Columns.Add("SKO_EU", GetType(System.String))
        dtFIA.Columns.Add("BEL_NR", GetType(System.String))
        dtFIA.Columns.Add("BEL_DA", GetType(System.String))
        dtFIA.Columns.Add("SOL_KZ", GetType(System.String))
        dtFIA.Columns.Add("MARK__", GetType(System.Boolean))

        'Datentabelle für Anforderung erzeugen
        dtFIF = New DataTable
        dtFIF.Columns.Clear()

        ' dtFIF has the same layout as dtFIA except that its amount column is named ANF_EU.
        dtFIF.Columns.Add("ANF_NR", GetType(System.String))
        dtFIF.Columns.Add("ANZ_NR", GetType(System.String))
        dtFIF.Columns.Add("GEW_NR", GetType(System.String))
        dtFIF.Columns.Add("ANF_EU", GetType(System.String))
        dtFIF.Columns.Add("UST_EU", GetType(System.String))
        dtFIF.Columns.Add("UST_SL", GetType(System.String))
        dtFIF.Columns.Add("SKO_EU", GetType(System.String))
        dtFIF.Columns.Add("BEL_NR", GetType(System.String))
        dtFIF.Columns.Add("BEL_DA", GetType(System.String))
        dtFIF.Columns.Add("SOL_KZ", GetType(System.String))
        dtFIF.Columns.Add("MARK__", GetType(System.Boolean))

        MARK__ = True
        Try
            For i As Integer = 0 To dtFIBUCH.Rows.Count - 1 Step 1
                ANF_NR = iBSStr(dtFIBUCH.Rows(i).Item("ANF_NR")).Trim
                ANZ_NR = iBSStr(dtFIBUCH.Rows(i).Item("ANZ_NR")).Trim
                GEWERK = iBSStr(dtFIBUCH.Rows(i).Item("GEWERK")).Trim
                ' Amounts get group separators and two decimals. For example, 1234.5 becomes
                ' 1,234.50 under an English culture, with the current culture choosing the
                ' separator characters; 0 becomes 0.00 because of the trailing 0 placeholders.
                ANZ_EU = iBSDec(dtFIBUCH.Rows(i).Item("BETRAG_EU")).ToString("###,###,##0.00")
                ' "d" uses the short date pattern of the current culture.
                BEL_DA = iBSDate(dtFIBUCH.Rows(i).Item("DAT_BELEG")).ToString("d")
                UST_EU = iBSDec(dtFIBUCH.Rows(i).Item("UST_BETRAG_EU")).ToString("###,###,##0.00")
                ' The Integer tax key is converted into the String variable, so 2 is stored as
                ' "2".
                SL_UST = iBSInt(dtFIBUCH.Rows(i).Item("SL_UST"))
                SKO_EU = iBSDec(dtFIBUCH.Rows(i).Item("SKONTO_EU")).ToString("###,###,##0.00")
                BEL_NR = iBSStr(dtFIBUCH.Rows(i).Item("BELEG")).Trim
                SOL_KZ = iBSStr(dtFIBUCH.Rows(i).Item("KZ_S_H")).Trim

                ' Every row is added with its mark set.
                MARK__ = True

                ' Only a trimmed "H" goes to dtFIA; any other flag, including empty, goes to
                ' dtFIF. Rows.Add takes values by position, so the argument order must match the
                ' Columns.Add sequence above.
                If SOL_KZ = "H" Then
                    'Neue Datentabelle erzeugen
                    dtFIA.Rows.Add(ANF_NR, ANZ_NR, GEWERK, ANZ_EU, UST_EU, SL_UST, SKO_EU, BEL_NR, BEL_DA, SOL_KZ, MARK__)
                Else
                    'Neue Datentabelle erzeugen
                    dtFIF.Rows.Add(ANF_NR, ANZ_NR, GEWERK, ANZ_EU, UST_EU, SL_UST, SKO_EU, BEL_NR, BEL_DA, SOL_KZ, MARK__)
                End If
            Next
        Catch ex As Exception
            ' A conversion error in any row is reported and stops the method before binding. Rows
            ' already added stay in the new tables but are not shown.
            Dim st As StackTrace = New StackTrace()
            Dim Meld As New Fehlermeldung(st, ex, False)
            Exit Sub
        Finally
        End Try

        GB_FIBUCH.Text = "Daten der FIBUCH Kto: • " & iBSInt(dtKABPRO.Rows(0).Item("KDNR")) & " • Kst: " & iBSInt(dtKABPRO.Rows(0).Item("KOSTENSTELLE"))

        FBANZ.Dock = DockStyle.Fill
        ' Binding replaces any earlier data source: FBANZ shows the "H" rows and FFANZ shows the
        ' rest.
        FBANZ.DataSource = dtFIA
        FBANZ.Show()

        FFANZ.Dock = DockStyle.Fill
        FFANZ.DataSource = dtFIF
        FFANZ.Show()

        GB_FIBUCH.Visible = True
        ' The splitter is set back to 320 pixels each time the data is loaded.
        SPLITTER_FIBUCH.SplitterDistance = 320
    End Sub


End Class
